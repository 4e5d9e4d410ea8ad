// Stand-in for the CAD program's managed Autodesk.AutoCAD.ApplicationServices, .EditorInput and .Windows: documents, editor, palettes.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Autodesk.AutoCAD.EditorInput;

namespace Autodesk.AutoCAD.ApplicationServices
{
    public partial class Application
    {
        internal static readonly Interop.AcadApplication Com = new Interop.AcadApplication();
        public static DocumentCollection DocumentManager { get; } = new DocumentCollection();
        public static object AcadApplication => Com;
    }

    public delegate void DocumentCollectionEventHandler(object sender, DocumentCollectionEventArgs e);
    public delegate void DocumentDestroyedEventHandler(object sender, DocumentDestroyedEventArgs e);
    public class DocumentCollectionEventArgs : EventArgs
    {
        public DocumentCollectionEventArgs(Document document) { Document = document; }
        public Document Document { get; }
    }
    public class DocumentDestroyedEventArgs : EventArgs
    {
        public DocumentDestroyedEventArgs(string fileName) { FileName = fileName; }
        public string FileName { get; }
    }

    public partial class DocumentCollection : IEnumerable
    {
        internal readonly List<Document> Docs = new List<Document>();
        public Document MdiActiveDocument { get; private set; }
        public int Count => Docs.Count;
        public IEnumerator GetEnumerator() => Docs.ToList().GetEnumerator();
        public event DocumentCollectionEventHandler DocumentActivated;
        public event DocumentDestroyedEventHandler DocumentDestroyed;
        internal void Activate(Document d)
        {
            MdiActiveDocument = d;
            if (d != null) DocumentActivated?.Invoke(this, new DocumentCollectionEventArgs(d));
        }
        internal void Close(Document d)
        {
            if (!d.Com.RaiseClose()) return;
            Docs.Remove(d);
            DocumentDestroyed?.Invoke(this, new DocumentDestroyedEventArgs(d.Name));
            if (d == MdiActiveDocument) Activate(Docs.LastOrDefault());
        }
    }

    public partial class Document
    {
        internal readonly Interop.AcadDocument Com;
        internal Document(Interop.AcadDocument com) { Com = com; }
        public string Name => Com.FullName;
        public Editor Editor { get; } = new Editor();
        public object AcadDocument => Com;
    }
}

namespace Autodesk.AutoCAD.EditorInput
{
    public class Editor
    {
        public void WriteMessage(string message, params object[] parameter) => Host.Write(parameter.Length == 0 ? message : string.Format(message, parameter));
    }
}

namespace Autodesk.AutoCAD.Windows
{
    [Flags] public enum DockSides { None = 0, Left = 1, Right = 2, Top = 4, Bottom = 8 }

    public class PaletteSet
    {
        public static readonly List<PaletteSet> All = new List<PaletteSet>();
        readonly Form f = new Form { FormBorderStyle = FormBorderStyle.SizableToolWindow, ShowInTaskbar = false, StartPosition = FormStartPosition.Manual };
        readonly List<Control> items = new List<Control>();
        public PaletteSet(string name) { Name = f.Text = name; All.Add(this); }
        public string Name { get; }
        public Size Size { get => f.Size; set => f.Size = value; }
        public DockSides DockEnabled { get; set; }
        public bool KeepFocus { get; set; }
        public int Count => items.Count;
        public Control this[int index] => items[index];
        public void Add(string name, Control control) { items.Add(control); f.Controls.Add(control); }
        public bool Visible
        {
            get => f.Visible;
            set
            {
                if (!value) { f.Hide(); return; }
                var h = Host.Form;
                if (h != null && h.Visible && !f.Visible) f.Location = new Point(h.Right, h.Top);
                f.Show(); f.BringToFront();
            }
        }
    }
}
