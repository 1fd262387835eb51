// Stand-in for the chart library's S-57 object classes and attributes: any six-character acronym,
// named from the S-57 object catalogue where the demo data uses it, and the products it belongs to.
using System.Collections.Generic;
using System.Runtime.InteropServices;
using ENCX;

namespace EncXCOM
{
    public class S57ObjectClass
    {
        static readonly Dictionary<string, string> Names = new Dictionary<string, string>
        {
            ["ACHARE"] = "Anchorage area", ["BOYLAT"] = "Buoy, lateral", ["COALNE"] = "Coastline",
            ["DEPARE"] = "Depth area", ["DEPCNT"] = "Depth contour", ["LIGHTS"] = "Light",
            ["LNDARE"] = "Land area", ["MIPARE"] = "Military practice area", ["OBSTRN"] = "Obstruction",
            ["RESARE"] = "Restricted area", ["SOUNDG"] = "Sounding", ["TSSLPT"] = "Traffic separation scheme lane part",
            ["WRECKS"] = "Wreck", ["CTNARE"] = "Caution area", ["UWTROC"] = "Underwater rock / awash rock",
            ["M_QUAL"] = "Quality of data", ["M_COVR"] = "Coverage",
        };

        public string Acronym { get; private set; } = "";
        public string Description => Names.TryGetValue(Acronym, out string name) ? name : Acronym;

        public static S57ObjectClass Of(string acronym)
        {
            var c = new S57ObjectClass();
            c.Construct(acronym);
            return c;
        }

        public void Construct(string acronym)
        {
            if (acronym == null || acronym.Length != 6) throw new COMException("Unknown object class " + acronym);
            Acronym = acronym;
        }

        /// <summary>The catalogue's classes are in every S-57 product; WVS holds only land and coastline.</summary>
        public bool IsInProduct(S57Product product) => product != S57Product.PD_WVS || Acronym == "LNDARE" || Acronym == "COALNE";
    }
}
