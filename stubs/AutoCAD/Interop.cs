// Stand-in for the CAD program's COM interface (Autodesk.AutoCAD.Interop, .Interop.Common): the drawing kept in memory.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Interop.Common;

namespace Autodesk.AutoCAD.Interop
{
    public class AcadApplication
    {
        public AcadDocument ActiveDocument => ApplicationServices.Application.DocumentManager.MdiActiveDocument?.Com ?? throw new COMException("No active document");
        public AcadDocuments Documents { get; } = new AcadDocuments();
        /// <summary>
        /// Only writes Center and Magnify into the VIEWCTR and VIEWSIZE entries of the variable
        /// table, and no view is redrawn, unlike AutoCAD, which zooms the active viewport.
        /// </summary>
        public void ZoomCenter(object Center, double Magnify) { var d = ActiveDocument; d.Vars["VIEWCTR"] = Acad.Point(Center); d.Vars["VIEWSIZE"] = Magnify; }
    }

    public class AcadDocuments
    {
        static List<ApplicationServices.Document> L => ApplicationServices.Application.DocumentManager.Docs;
        public int Count => L.Count;
    }

    public delegate void BeginDocCloseEventHandler(ref bool Cancel);
    public delegate void EndCommandEventHandler(string CommandName);

    public class AcadDocument
    {
        internal int NextHandle = 0x20;
        internal readonly Dictionary<string, object> Vars = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase) { ["VIEWCTR"] = new double[3], ["VIEWSIZE"] = 100.0, ["PDMODE"] = 0, ["PDSIZE"] = 0.0 };
        public AcadDocument(string fullName)
        {
            FullName = fullName; Layers = new AcadLayers(this); ModelSpace = new AcadModelSpace(this);
            Blocks = new AcadBlocks(this); SelectionSets = new AcadSelectionSets(this); Layers.Add("0");
        }
        public string FullName { get; }
        public string Name => System.IO.Path.GetFileName(FullName);
        public AcadLayers Layers { get; }
        public AcadModelSpace ModelSpace { get; }
        public AcadBlocks Blocks { get; }
        public AcadSelectionSets SelectionSets { get; }
        public AcadUtility Utility { get; } = new AcadUtility();
        public AcadApplication Application => ApplicationServices.Application.Com;
        /// <summary>
        /// Only the four variables seeded in Vars exist in this stub, so any other name throws
        /// ArgumentException, whereas AutoCAD knows many more system variables.
        /// </summary>
        public object GetVariable(string Name) => Vars.TryGetValue(Name, out var v) ? (v is double[] a ? a.Clone() : v) : throw new ArgumentException("Unknown system variable " + Name);
        public void SetVariable(string Name, object Value)
        {
            var old = GetVariable(Name);
            // Every known variable here can be written, and the value is only converted to the
            // type already stored; a point may also come as a comma-separated string. AutoCAD
            // rejects writes to its read-only system variables.
            Vars[Name] = old is double[] ? Acad.Point(Value is string s ? s.Split(',') : Value) : Convert.ChangeType(Value, old.GetType(), CultureInfo.InvariantCulture);
        }
        public event BeginDocCloseEventHandler BeginDocClose;
        public event EndCommandEventHandler EndCommand;
        internal bool RaiseClose() { bool c = false; BeginDocClose?.Invoke(ref c); return !c; }
        internal void RaiseEndCommand(string name) => EndCommand?.Invoke(name);
    }

    public class AcadUtility
    {
        /// <summary>
        /// Point is ignored, and a Prompt that is not a string is replaced by the default text;
        /// AutoCAD draws a rubber-band line from a base point when one is given.
        /// </summary>
        public object GetPoint(object Point = null, object Prompt = null) => Host.GetPoint(Prompt as string ?? "Specify point: ");
    }

    public class AcadSelectionSets
    {
        internal readonly AcadDocument D; internal readonly List<AcadSelectionSet> L = new List<AcadSelectionSet>();
        internal AcadSelectionSets(AcadDocument d) { D = d; }
        public AcadSelectionSet Add(string Name)
        {
            if (L.Any(s => Acad.Eq(s.Name, Name))) throw new COMException("Duplicate record name");
            var r = new AcadSelectionSet(this, Name); L.Add(r); return r;
        }
    }

    public class AcadSelectionSet : IEnumerable
    {
        readonly AcadSelectionSets owner; readonly List<AcadEntity> L = new List<AcadEntity>();
        internal AcadSelectionSet(AcadSelectionSets o, string name) { owner = o; Name = name; }
        public string Name { get; }
        public int Count => L.Count;
        public AcadEntity Item(object Index) => L[Convert.ToInt32(Index)];
        public IEnumerator GetEnumerator() => L.ToList().GetEnumerator();
        public void Delete() => owner.L.Remove(this);
        /// <summary>
        /// Mode, FilterType and FilterData are ignored. Every call makes a crossing selection (any
        /// vertex inside the polygon, or any edge crossing it) over entities on layers that are on,
        /// whereas AutoCAD follows the mode and applies the filter lists.
        /// </summary>
        public void SelectByPolygon(AcSelect Mode, object PointsList, object FilterType = null, object FilterData = null)
        {
            var a = Acad.Doubles(PointsList); var g = new double[a.Length / 3 * 2];
            for (int i = 0; i < g.Length / 2; i++) { g[2 * i] = a[3 * i]; g[2 * i + 1] = a[3 * i + 1]; }
            foreach (AcadEntity e in owner.D.ModelSpace)
            {
                if (!owner.D.Layers.Find(e.Layer).LayerOn || L.Contains(e)) continue;
                var p = e.Pts; bool any = Acad.Crosses(g, p);
                for (int i = 0; i < p.Length; i += 2) any |= Acad.Inside(g, p[i], p[i + 1]);
                if (any) L.Add(e);
            }
        }
        /// <summary>
        /// Instead of picking on screen, this stub reads lines of handles separated by spaces or
        /// commas until an empty line, and it ignores the filter arguments; unknown or repeated
        /// handles are skipped.
        /// </summary>
        public void SelectOnScreen(object FilterType = null, object FilterData = null)
        {
            string s;
            while (!string.IsNullOrWhiteSpace(s = Host.Ask("Select objects (handles): ")))
            {
                int n = 0;
                foreach (var h in s.Split(new[] { ' ', ',' }, StringSplitOptions.RemoveEmptyEntries))
                {
                    var e = owner.D.ModelSpace.L.FirstOrDefault(x => Acad.Eq(x.Handle, h));
                    if (e != null && !L.Contains(e)) { L.Add(e); n++; }
                }
                Host.Write(n + " found, " + L.Count + " total\n");
            }
        }
    }
}

namespace Autodesk.AutoCAD.Interop.Common
{
    public enum AcColor { acByBlock = 0, acRed = 1, acYellow = 2, acGreen = 3, acCyan = 4, acBlue = 5, acMagenta = 6, acWhite = 7, acByLayer = 256 }
    public enum ACAD_COLOR { acByBlock = 0, acRed = 1, acYellow = 2, acGreen = 3, acCyan = 4, acBlue = 5, acMagenta = 6, acWhite = 7, acByLayer = 256 }
    public enum AcColorMethod { acColorMethodByLayer = 0xC0, acColorMethodByBlock = 0xC1, acColorMethodByRGB = 0xC2, acColorMethodByACI = 0xC3 }
    public enum AcLineWeight { acLnWt000 = 0, acLnWt005 = 5, acLnWt009 = 9, acLnWt013 = 13, acLnWt015 = 15, acLnWt018 = 18, acLnWt020 = 20, acLnWt025 = 25, acLnWt030 = 30, acLnWt035 = 35, acLnWt040 = 40, acLnWt050 = 50, acLnWt053 = 53, acLnWt060 = 60, acLnWt070 = 70, acLnWt080 = 80, acLnWt090 = 90, acLnWt100 = 100, acLnWt106 = 106, acLnWt120 = 120, acLnWt140 = 140, acLnWt158 = 158, acLnWt200 = 200, acLnWt211 = 211, acLnWtByLayer = -1, acLnWtByBlock = -2, acLnWtByLwDefault = -3 }
    public enum ACAD_LWEIGHT { acLnWt000 = 0, acLnWt005 = 5, acLnWt009 = 9, acLnWt013 = 13, acLnWt015 = 15, acLnWt018 = 18, acLnWt020 = 20, acLnWt025 = 25, acLnWt030 = 30, acLnWt035 = 35, acLnWt040 = 40, acLnWt050 = 50, acLnWt053 = 53, acLnWt060 = 60, acLnWt070 = 70, acLnWt080 = 80, acLnWt090 = 90, acLnWt100 = 100, acLnWt106 = 106, acLnWt120 = 120, acLnWt140 = 140, acLnWt158 = 158, acLnWt200 = 200, acLnWt211 = 211, acLnWtByLayer = -1, acLnWtByBlock = -2, acLnWtByLwDefault = -3 }
    public enum AcSelect { acSelectionSetCrossingPolygon = 7 }
    public enum AcAttributeMode { acAttributeModeNormal = 0 }

    static class Acad
    {
        internal static bool Eq(string a, string b) => string.Equals(a, b, StringComparison.OrdinalIgnoreCase);
        internal static double[] Doubles(object o) => ((IEnumerable)o).Cast<object>().Select(x => Convert.ToDouble(x, CultureInfo.InvariantCulture)).ToArray();
        internal static double[] Point(object o) { var d = Doubles(o); Array.Resize(ref d, 3); return d; }
        internal static string FormatPoints(double[] p) => string.Join(" ", Enumerable.Range(0, p.Length / 2).Select(i => p[2 * i].ToString("0.###", CultureInfo.InvariantCulture) + "," + p[2 * i + 1].ToString("0.###", CultureInfo.InvariantCulture)));
        internal static bool Inside(double[] g, double x, double y)
        {
            bool c = false;
            for (int i = 0, j = g.Length - 2; i < g.Length; j = i, i += 2)
                if ((g[i + 1] > y) != (g[j + 1] > y) && x < (g[j] - g[i]) * (y - g[i + 1]) / (g[j + 1] - g[i + 1]) + g[i]) c = !c;
            return c;
        }
        static double Orientation(double ax, double ay, double bx, double by, double cx, double cy) => Math.Sign((bx - ax) * (cy - ay) - (by - ay) * (cx - ax));
        static bool Seg(double[] a, int i, double[] b, int j) =>
            Orientation(a[i], a[i + 1], a[i + 2], a[i + 3], b[j], b[j + 1]) * Orientation(a[i], a[i + 1], a[i + 2], a[i + 3], b[j + 2], b[j + 3]) <= 0 &&
            Orientation(b[j], b[j + 1], b[j + 2], b[j + 3], a[i], a[i + 1]) * Orientation(b[j], b[j + 1], b[j + 2], b[j + 3], a[i + 2], a[i + 3]) <= 0 &&
            Math.Max(a[i], a[i + 2]) >= Math.Min(b[j], b[j + 2]) && Math.Max(b[j], b[j + 2]) >= Math.Min(a[i], a[i + 2]) &&
            Math.Max(a[i + 1], a[i + 3]) >= Math.Min(b[j + 1], b[j + 3]) && Math.Max(b[j + 1], b[j + 3]) >= Math.Min(a[i + 1], a[i + 3]);
        internal static bool Crosses(double[] g, double[] p)
        {
            var gc = g.Concat(g.Take(2)).ToArray(); var pp = p.Length == 2 ? p.Concat(p).ToArray() : p;
            for (int i = 0; i + 3 < gc.Length; i += 2) for (int j = 0; j + 3 < pp.Length; j += 2) if (Seg(gc, i, pp, j)) return true;
            return false;
        }
    }

    public class AcadAcCmColor
    {
        AcColor index = AcColor.acWhite;
        public AcColorMethod ColorMethod { get; set; } = AcColorMethod.acColorMethodByACI;
        public AcColor ColorIndex
        {
            get => index;
            set { index = value; ColorMethod = value == AcColor.acByLayer ? AcColorMethod.acColorMethodByLayer : value == AcColor.acByBlock ? AcColorMethod.acColorMethodByBlock : AcColorMethod.acColorMethodByACI; }
        }
        public int Red { get; private set; }
        public int Green { get; private set; }
        public int Blue { get; private set; }
        public void SetRGB(int Red, int Green, int Blue) { this.Red = Red; this.Green = Green; this.Blue = Blue; ColorMethod = AcColorMethod.acColorMethodByRGB; }
        internal AcadAcCmColor Copy() => (AcadAcCmColor)MemberwiseClone();
        public override string ToString() => ColorMethod == AcColorMethod.acColorMethodByRGB ? Red + "," + Green + "," + Blue : ColorMethod == AcColorMethod.acColorMethodByACI ? ((int)index).ToString() : ColorMethod == AcColorMethod.acColorMethodByLayer ? "bylayer" : "byblock";
    }

    public class AcadObject
    {
        internal readonly AcadDocument Doc; internal AcadAcCmColor C = new AcadAcCmColor();
        internal AcadObject(AcadDocument d, string objectName) { Doc = d; ObjectName = objectName; Handle = (d.NextHandle++).ToString("X"); }
        public string Handle { get; private protected set; }
        public string ObjectName { get; }
        public ACAD_COLOR color { get => (ACAD_COLOR)C.ColorIndex; set => C.ColorIndex = (AcColor)value; }
        public AcadAcCmColor TrueColor { get => C.Copy(); set => C = value.Copy(); }
        public ACAD_LWEIGHT Lineweight { get; set; } = ACAD_LWEIGHT.acLnWtByLayer;
    }

    public class AcadLayers : IEnumerable
    {
        readonly AcadDocument d; internal readonly List<AcadLayer> L = new List<AcadLayer>();
        internal AcadLayers(AcadDocument doc) { d = doc; }
        public int Count => L.Count;
        public AcadLayer Item(object Index) => L[Convert.ToInt32(Index)];
        public AcadLayer Add(string Name) { var l = Find(Name); if (l == null) L.Add(l = new AcadLayer(d, Name)); return l; }
        internal AcadLayer Find(string name) => L.FirstOrDefault(l => Acad.Eq(l.Name, name));
        public IEnumerator GetEnumerator() => L.ToList().GetEnumerator();
    }

    public class AcadLayer : AcadObject
    {
        internal AcadLayer(AcadDocument d, string name) : base(d, "AcDbLayerTableRecord") { Name = name; Lineweight = ACAD_LWEIGHT.acLnWtByLwDefault; }
        public string Name { get; }
        public bool LayerOn { get; set; } = true;
        public void Delete()
        {
            // Only layer 0 (matched here with case) and layers used by model-space entities are
            // refused; AutoCAD also refuses the current layer and layers used by entities inside
            // block definitions.
            if (Name == "0" || Doc.ModelSpace.L.Any(e => Acad.Eq(e.Layer, Name))) throw new COMException("Object is referenced by other object(s)");
            Doc.Layers.L.Remove(this);
        }
        public override string ToString() => Name + " c=" + C + " w=" + (int)Lineweight + (LayerOn ? " on" : " off");
    }

    public class AcadEntity : AcadObject
    {
        string layer = "0";
        internal AcadEntity(AcadDocument d, string objectName) : base(d, objectName) { C.ColorIndex = AcColor.acByLayer; }
        public string Layer { get => layer; set => layer = (Doc.Layers.Find(value) ?? throw new COMException("Key not found")).Name; }
        public void Delete() => Doc.ModelSpace.L.Remove(this);
        /// <summary>A copy of the entity in the same place of its drawing's model space, with a handle of its own.</summary>
        public AcadEntity Copy() { var e = (AcadEntity)MemberwiseClone(); e.Handle = (Doc.NextHandle++).ToString("X"); e.C = C.Copy(); return Doc.ModelSpace.Add(e); }
        /// <summary>
        /// Empty body: AutoCAD redraws the entity, while here nothing happens.
        /// </summary>
        public void Update() { }
        internal virtual double[] Pts => new double[0];
        internal virtual string Info => "";
        public override string ToString() => Handle + " " + ObjectName + " " + layer + (C.ColorMethod == AcColorMethod.acColorMethodByLayer ? "" : " c=" + C)
            + (Lineweight == ACAD_LWEIGHT.acLnWtByLayer ? "" : " w=" + (int)Lineweight) + " " + Acad.FormatPoints(Pts) + Info;
    }

    public class AcadModelSpace : IEnumerable
    {
        readonly AcadDocument d; internal readonly List<AcadEntity> L = new List<AcadEntity>();
        internal AcadModelSpace(AcadDocument doc) { d = doc; }
        public int Count => L.Count;
        public AcadEntity Item(object Index) => L[Convert.ToInt32(Index)];
        public IEnumerator GetEnumerator() => L.ToList().GetEnumerator();
        internal T Add<T>(T e) where T : AcadEntity { L.Add(e); return e; }
        public AcadLWPolyline AddLightWeightPolyline(object VerticesList) => Add(new AcadLWPolyline(d) { Coordinates = Acad.Doubles(VerticesList) });
        public AcadPoint AddPoint(object Point) => Add(new AcadPoint(d) { Coordinates = Acad.Point(Point) });
        public AcadText AddText(string TextString, object InsertionPoint, double Height) => Add(new AcadText(d) { TextString = TextString, InsertionPoint = Acad.Point(InsertionPoint), Height = Height });
        public AcadDimAligned AddDimAligned(object ExtLine1Point, object ExtLine2Point, object TextPosition) => Add(new AcadDimAligned(d, ExtLine1Point, ExtLine2Point, TextPosition));
        public AcadDimAngular AddDimAngular(object AngleVertex, object FirstEndPoint, object SecondEndPoint, object TextPoint) => Add(new AcadDimAngular(d, AngleVertex, FirstEndPoint, SecondEndPoint, TextPoint));
        /// <summary>
        /// Xscale, Yscale, ZScale, Rotation and Password are ignored, so every reference sits
        /// unscaled and unrotated at its insertion point; an unknown block name throws from
        /// Blocks.Item.
        /// </summary>
        public AcadBlockReference InsertBlock(object InsertionPoint, string Name, double Xscale, double Yscale, double ZScale, double Rotation, object Password = null)
        {
            var b = d.Blocks.Item(Name);
            return Add(new AcadBlockReference(d, b) { InsertionPoint = Acad.Point(InsertionPoint) });
        }
        /// <summary>
        /// TaperAngle is ignored, and the solid keeps only the region's outline and the height,
        /// unlike AutoCAD, which tapers the side faces by that angle.
        /// </summary>
        public Acad3DSolid AddExtrudedSolid(AcadRegion Profile, double Height, double TaperAngle) => Add(new Acad3DSolid(d) { Profile = Profile.Coordinates, Height = Height });
    }

    public class AcadLWPolyline : AcadEntity
    {
        internal AcadLWPolyline(AcadDocument d) : base(d, "AcDbPolyline") { }
        public double[] Coordinates { get; set; }
        internal override double[] Pts => Coordinates;
    }

    public class AcadLine : AcadEntity
    {
        internal AcadLine(AcadDocument d) : base(d, "AcDbLine") { }
        public double[] StartPoint { get; set; }
        public double[] EndPoint { get; set; }
        internal override double[] Pts => new[] { StartPoint[0], StartPoint[1], EndPoint[0], EndPoint[1] };
    }

    public class AcadPoint : AcadEntity
    {
        internal AcadPoint(AcadDocument d) : base(d, "AcDbPoint") { }
        public double[] Coordinates { get; set; }
        internal override double[] Pts => new[] { Coordinates[0], Coordinates[1] };
    }

    public class AcadText : AcadEntity
    {
        internal AcadText(AcadDocument d) : base(d, "AcDbText") { }
        public string TextString { get; set; }
        public double[] InsertionPoint { get; set; }
        public double Height { get; set; }
        internal override double[] Pts => new[] { InsertionPoint[0], InsertionPoint[1] };
        internal override string Info => " \"" + TextString + "\" h=" + Height;
    }

    public class AcadDimension : AcadEntity
    {
        internal readonly double[][] P;
        internal AcadDimension(AcadDocument d, string name, object[] pts) : base(d, name) { P = pts.Select(Acad.Point).ToArray(); }
        public string TextOverride { get; set; } = "";
        /// <summary>
        /// Both sizes start at a fixed 2.5 here, rather than coming from the drawing's dimension
        /// style as in AutoCAD.
        /// </summary>
        public double TextHeight { get; set; } = 2.5;
        public double ArrowheadSize { get; set; } = 2.5;
        internal override double[] Pts => P.SelectMany(p => p.Take(2)).ToArray();
        internal override string Info => " \"" + TextOverride + "\" h=" + TextHeight;
    }

    public class AcadDimAligned : AcadDimension
    {
        internal AcadDimAligned(AcadDocument d, params object[] p) : base(d, "AcDbAlignedDimension", p) { }
    }

    public class AcadDimAngular : AcadDimension
    {
        internal AcadDimAngular(AcadDocument d, params object[] p) : base(d, "AcDb2LineAngularDimension", p) { }
    }

    public class AcadBlocks : IEnumerable
    {
        readonly AcadDocument d; readonly List<AcadBlock> L = new List<AcadBlock>();
        internal AcadBlocks(AcadDocument doc) { d = doc; }
        public int Count => L.Count;
        public AcadBlock Item(object Index) => Index is string s ? L.FirstOrDefault(b => Acad.Eq(b.Name, s)) ?? throw new COMException("Key not found") : L[Convert.ToInt32(Index)];
        /// <summary>
        /// InsertionPoint is ignored, so no block keeps a base point, and a name that already
        /// exists (compared without case) gives back that block.
        /// </summary>
        public AcadBlock Add(object InsertionPoint, string Name)
        {
            var b = L.FirstOrDefault(x => Acad.Eq(x.Name, Name));
            if (b == null) L.Add(b = new AcadBlock(d) { Name = Name });
            return b;
        }
        public IEnumerator GetEnumerator() => L.ToList().GetEnumerator();
    }

    public class AcadBlock : AcadObject
    {
        internal readonly List<AcadAttribute> L = new List<AcadAttribute>();
        internal AcadBlock(AcadDocument d) : base(d, "AcDbBlockTableRecord") { }
        public string Name { get; internal set; }
        /// <summary>
        /// Mode, Prompt and InsertionPoint are ignored, and the definition is kept only in the
        /// block's list, not as an entity in the block's space as in AutoCAD.
        /// </summary>
        public AcadAttribute AddAttribute(double Height, AcAttributeMode Mode, string Prompt, object InsertionPoint, string Tag, string Value)
        {
            var a = new AcadAttribute(Doc) { Height = Height, TagString = Tag, TextString = Value };
            L.Add(a); return a;
        }
    }

    public class AcadAttribute : AcadEntity
    {
        internal AcadAttribute(AcadDocument d) : base(d, "AcDbAttributeDefinition") { }
        public double Height { get; set; }
        public string TagString { get; set; }
        public string TextString { get; set; }
    }

    public class AcadAttributeReference : AcadEntity
    {
        internal AcadAttributeReference(AcadDocument d) : base(d, "AcDbAttribute") { }
        public double Height { get; set; }
        public string TagString { get; set; }
        public string TextString { get; set; }
    }

    public class AcadBlockReference : AcadEntity
    {
        readonly AcadAttributeReference[] atts;
        internal AcadBlockReference(AcadDocument d, AcadBlock b) : base(d, "AcDbBlockReference")
        {
            Name = b.Name; atts = b.L.Select(a => new AcadAttributeReference(d) { Height = a.Height, TagString = a.TagString, TextString = a.TextString }).ToArray();
        }
        public string Name { get; }
        public double[] InsertionPoint { get; set; }
        public object GetAttributes() => atts.Clone();
        internal override double[] Pts => new[] { InsertionPoint[0], InsertionPoint[1] };
        internal override string Info => " " + Name + string.Concat(atts.Select(a => " " + a.TagString + "=" + a.TextString));
    }

    public class AcadRegion : AcadEntity
    {
        internal AcadRegion(AcadDocument d) : base(d, "AcDbRegion") { }
        internal double[] Coordinates;
        internal override double[] Pts => Coordinates.Concat(Coordinates.Take(2)).ToArray();
    }

    public class Acad3DSolid : AcadEntity
    {
        internal Acad3DSolid(AcadDocument d) : base(d, "AcDb3dSolid") { }
        internal double[] Profile;
        public double Height { get; internal set; }
        internal override double[] Pts => Profile.Concat(Profile.Take(2)).ToArray();
        internal override string Info => " height=" + Height.ToString(CultureInfo.InvariantCulture);
    }
}
