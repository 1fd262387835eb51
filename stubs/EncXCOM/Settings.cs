// Stand-in for the chart library's display settings objects: the S-57 display settings, the world
// shoreline (WVS) settings, the grid and its pens, and the palette. Each keeps the values it is
// given (but those that select the cells' features, below); S57Draw reads them when it draws.
using ENCX;

namespace EncXCOM
{
    public class S57DisplaySettings
    {
        public int NumDepthZones { get; set; } = 4;
        public double VeryShallowContourMetres { get; set; } = 2;
        public double ShallowContourMetres { get; set; } = 5;
        public double SlightlyShallowContourMetres { get; set; } = 8;
        public double SafetyContourMetres { get; set; } = 10;
        public double SlightlyDeepContourMetres { get; set; } = 15;
        public double DeepContourMetres { get; set; } = 30;
        public double VeryDeepContourMetres { get; set; } = 50;
        public double SafetyDepthMetres { get; set; } = 10;
        public double CompilationScaleZoomFactor { get; set; } = 2;
        public S57DisplayImprovements ImprovementsLevel { get; set; } = S57DisplayImprovements.S57DisplayImprovements_Nothing;
        public S57DepthDisplayUnits DepthDisplayUnits { get; set; } = S57DepthDisplayUnits.DDU_Metres;
        public bool DeclutterText { get; set; }
        public bool DeclutterSoundings { get; set; }
        public bool TwoColourShadingForDepthZones { get; set; }
        public bool OverscaleIndicator { get; set; } = true;

        // Viewing groups, display classes, text groups and SCAMIN select which of the cells' features
        // are drawn; no feature is drawn without an active dongle, so these are taken and not kept.
        public void set_ViewingGroup(int id, bool shown) { }
        public void SetViewingGroupRange(int start, int end, bool shown) { }
        public void set_Item(S52Classes displayClass, bool shown) { }
        public void set_TextGroup(int id, bool shown) { }
        public void SetScaminForObjectClass(S57ObjectClass objectClass, int value) { }
    }

    public class WVSDisplaySettings
    {
        // Colours are 0xTTRRGGBB, TT the transparency (0 opaque).
        public uint LandColour { get; set; } = 0x00E6D7A8;
        public uint LandOutlineColour { get; set; } = 0x00806A40;
        public uint AntarcticaColour { get; set; } = 0x00F4F4F4;
        public uint AntarcticaOutlineColour { get; set; } = 0x00A0A0A0;
        public uint RiverColour { get; set; } = 0x003C78C8;
        public uint BorderColour { get; set; } = 0x00B43C3C;
        public uint LakeColour { get; set; } = 0x00A8D2F0;
        public uint LakeOutlineColour { get; set; } = 0x003C78C8;
        public float LandOutlineWidth { get; set; } = 1;
        public float RiverWidth { get; set; } = 1;
        public float BorderWidth { get; set; } = 1;
        public float LakeOutlineWidth { get; set; } = 1;
    }

    public class GridPen
    {
        public uint Colour { get; set; }
        public float Width { get; set; } = 1;
        public PenStyle Style { get; set; } = PenStyle.PS_Solid;
    }

    public class GridDisplaySettings
    {
        public bool Show { get; set; } = true;
        public bool ShowLabels { get; set; }
        /// <summary>Pens of the main grid lines, the halves between them and the tenths.</summary>
        public GridPen GridPen1 { get; } = new GridPen { Colour = 0x00404040 };
        public GridPen GridPen2 { get; } = new GridPen { Colour = 0x00808080, Style = PenStyle.PS_Dashed };
        public GridPen GridPen3 { get; } = new GridPen { Colour = 0x00B0B0B0, Style = PenStyle.PS_Dashed };
        public uint LabelColour { get; set; } = 0x00202020;
    }

    public class DisplayPalette
    {
        public PaletteType PalType { get; set; } = PaletteType.PalDay;
    }

    /// <summary>A colour of the presentation library by its token, such as DEPIT.</summary>
    public class S57Colour
    {
        public string Name { get; private set; }
        public void Construct(string name) => Name = name;
    }

    public class S57ColourValue
    {
        public S57Colour Colour { get; private set; }
        public uint Day, Twilight, Night;

        public void Construct(S57Colour colour, uint rgbDay, uint rgbTwilight, uint rgbNight)
        {
            Colour = colour;
            Day = rgbDay;
            Twilight = rgbTwilight;
            Night = rgbNight;
        }
    }

    public class S57ColourValues : Collection
    {
        public void Add(S57ColourValue value) => Items.Add(value);
        public void Remove(int index) => Items.RemoveAt(index);
        public void Clear() => Items.Clear();
    }
}
