/*
 * Event argument classes that carry display management items, style references and styles to event
 * handlers. Each one is an immutable holder: the constructor stores the references it is given and
 * read-only properties return them, with no null checks, so a handler sees the same wrapper object
 * that the raiser passed. The erased variants also carry a flag, and the appended style reference
 * variant carries an element and a scale.
 */
using System;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map;
using Map = Autodesk.Gis.Map;

namespace Autodesk.Gis.Map.DisplayManagement
{

    public class ItemAppendedEventArgs : EventArgs
    {
        private Item m_pItem;
        public ItemAppendedEventArgs(Item item)
        {
                this.m_pItem = item;
        }
        public Item Item
        {
            get
            {
                    return m_pItem;
            }
        }
    }

    public class ItemErasedEventArgs : EventArgs
    {
        private bool m_bErased;
        private Item m_pItem;

        /// <summary>
        /// The flag carries a one-byte boolean marshaling attribute, as does the return of the
        /// Erased getter.
        /// </summary>
        public ItemErasedEventArgs(Item item, [MarshalAs(UnmanagedType.U1)] bool erased)
        {
                this.m_bErased = erased;
                this.m_pItem = item;
        }
        /// <summary>
        /// Returns the constructor's flag as is; nothing here queries the item, so the value does
        /// not follow later changes to it.
        /// </summary>
        public bool Erased
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                    return m_bErased;
            }
        }
        public Item Item
        {
            get
            {
                    return m_pItem;
            }
        }
    }

    public class ItemModifiedEventArgs : EventArgs
    {
        Item m_pItem;

        public ItemModifiedEventArgs(Item item)
        {
                this.m_pItem = item;
        }
        public Item Item
        {
            get
            {
                    return m_pItem;
            }
        }
    }

    /// <summary>
    /// Carries only the modified reference; unlike the erased variant, it has no flag.
    /// </summary>
    public class StyleReferenceModifiedEventArgs : EventArgs
    {
        private StyleReference m_pStyleRef;

        public StyleReferenceModifiedEventArgs(StyleReference style)
        {
                this.m_pStyleRef = style;
        }
        public StyleReference Reference
        {
            get
            {
                    return m_pStyleRef;
            }
        }
    }

    public class StyleReferenceErasedEventArgs : EventArgs
    {
        private StyleReference m_pStyleRef;
        private bool m_bErased;

        public StyleReferenceErasedEventArgs(StyleReference styleReference,[MarshalAs(UnmanagedType.U1)]  bool erased)
        {
                this.m_pStyleRef = styleReference;
                this.m_bErased = erased;
        }
        public bool Erased
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                    return m_bErased;
            }
        }

        public StyleReference Reference
        {
            get
            {
                    return m_pStyleRef;
            }
        }
    }

    /// <summary>
    /// Unlike the other style reference arguments, this one also holds an Element and a double
    /// scale alongside the reference.
    /// </summary>
    public class StyleReferenceAppendedEventArgs : EventArgs
    {
        private StyleReference m_pStyleRef;
        private Element m_pElement;
        private double m_nScale;

        /// <summary>
        /// The arguments arrive in element, reference, scale order but are stored independently;
        /// the scale is kept as given, with no range check, so zero and negative values are kept
        /// too.
        /// </summary>
        public StyleReferenceAppendedEventArgs(Element element , StyleReference styleReference , double scale )
        {
                this.m_pStyleRef = styleReference;
                this.m_pElement = element;
                this.m_nScale = scale;
        }
        public double Scale
        {
            get
            {
                    return m_nScale;
            }
        }
        public Element Element
        {
            get
            {
                    return m_pElement;
            }
        }

        public StyleReference Reference
        {
            get
            {
                    return m_pStyleRef;
            }
        }
    }

    /// <summary>
    /// Holds a Style rather than a StyleReference, so handlers get the style object itself.
    /// </summary>
    public class StyleAppendedEventArgs : EventArgs
    {
        private Style m_pStyle;

        public StyleAppendedEventArgs(Style style)
        {
                this.m_pStyle = style;
        }
        public Style Style
        {
            get
            {
                    return m_pStyle;
            }
        }
    }
}
