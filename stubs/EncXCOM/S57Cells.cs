// Stand-in for the chart library's catalogue objects: cell and feature identifiers, products and
// usages, the information of a cell and of a feature with its attributes and slaves, and the
// feature query, all read from the SENC's cells (ChartData.cs).
using System;
using System.Globalization;
using System.Linq;
using ENCX;

namespace EncXCOM
{
    public class S57ManagerInitialisationData
    {
        public string SencPath { get; set; } = "";
        public bool ReadOnly { get; set; }
        public S57ColourValues ColourValues { get; set; }
    }

    public class S57CellIdentifier
    {
        public string CellName { get; private set; } = "";
        public S57Product Product { get; private set; }

        public void Construct(S57Product product, string cellName)
        {
            Product = product;
            CellName = cellName;
        }

        public static S57CellIdentifier Of(Cell cell)
        {
            var id = new S57CellIdentifier();
            id.Construct(ProductOf(cell), cell.Name);
            return id;
        }

        public static S57Product ProductOf(Cell cell) => (S57Product)Enum.Parse(typeof(S57Product), cell.Get("PRODUCT"));
    }

    public class S57CellIdentifiers : Collection
    {
    }

    public class S57ProductAndUsage
    {
        public S57Product Product { get; set; }
        public byte IntendedUsage { get; set; }
    }

    public class S57ProductAndUsages : Collection
    {
        public void Add(S57ProductAndUsage productAndUsage) => Items.Add(productAndUsage);
    }

    public class S57CellInfo
    {
        readonly Cell cell;
        public S57CellInfo(Cell cell) { this.cell = cell; }

        static DateTime Date(string text) => DateTime.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.None, out DateTime d) ? d : DateTime.MinValue;

        public S57CellIdentifier CellIdentifier => S57CellIdentifier.Of(cell);
        public byte IntendedUsage => (byte)cell.GetInt("USAGE");
        public int CompilationScale => cell.GetInt("SCALE");
        public short Agency => (short)cell.GetInt("AGENCY");
        public string Country => cell.Get("COUNTRY");
        public string VerticalDatum => cell.Get("VERTICAL_DATUM");
        public string SoundingDatum => cell.Get("SOUNDING_DATUM");
        public GeoRect Extent => new GeoRect { LatS = cell.Extent[0], LatN = cell.Extent[1], LonW = cell.Extent[2], LonE = cell.Extent[3] };
        public DateTime IssueDate => Date(cell.Get("ISSUED"));
        public DateTime LastChanged => System.IO.File.GetLastWriteTime(cell.FileName);
        public int Edition => cell.GetInt("EDITION");
        public int LatestUpdate => cell.Update;
        /// <summary>No permit is installed here: the cells have none.</summary>
        public DateTime PermitExpiryDate => DateTime.MinValue;
        public bool PermitIsSubscription => false;
        /// <summary>Scales beyond which the cell is no longer drawn: all, group one, coverage.</summary>
        public int LeastDetailedDisplayScaleToShow_All => CompilationScale * 2;
        public int LeastDetailedDisplayScaleToShow_GroupOne => CompilationScale * 8;
        public int LeastDetailedDisplayScaleToShow_Coverage => CompilationScale * 32;
        public string LongFileName => cell.FileName;
    }

    public class S57FeatureIdentifier
    {
        public short Agency { get; private set; }
        public int FIDN { get; private set; }
        public short FIDS { get; private set; }
        public S57CellIdentifier CellIdentifier { get; private set; } = new S57CellIdentifier();

        public void Construct(short agency, int fidn, short fids, S57CellIdentifier cell)
        {
            Agency = agency;
            FIDN = fidn;
            FIDS = fids;
            CellIdentifier = cell;
        }

        public static S57FeatureIdentifier Of(Feature f)
        {
            var id = new S57FeatureIdentifier();
            id.Construct((short)f.Cell.GetInt("AGENCY"), f.Fidn, (short)f.Fids, S57CellIdentifier.Of(f.Cell));
            return id;
        }

        /// <summary>"CELL-PRODUCT-AGENCY FIDN FIDS", e.g. "GB5HUMB1-ENC-540 1007 1".</summary>
        public override string ToString() => string.Format(CultureInfo.InvariantCulture, "{0}-{1}-{2} {3} {4}", CellIdentifier.CellName, CellIdentifier.Product.ToString().Substring(3), Agency, FIDN, FIDS);

        /// <summary>The same as ToString, which FromString reads back.</summary>
        public string ToStringEx() => ToString();

        public void FromString(string text)
        {
            var parts = text.Trim().Split(' ');
            var head = parts[0].Split('-');
            if (parts.Length != 3 || head.Length != 3) throw new FormatException("Not a feature identifier: " + text);
            var cell = new S57CellIdentifier();
            cell.Construct((S57Product)Enum.Parse(typeof(S57Product), "PD_" + head[1]), head[0]);
            Construct(short.Parse(head[2], CultureInfo.InvariantCulture), int.Parse(parts[1], CultureInfo.InvariantCulture), short.Parse(parts[2], CultureInfo.InvariantCulture), cell);
        }

        public bool Is(Feature f) => f.Fidn == FIDN && f.Fids == FIDS && f.Cell.Name == CellIdentifier.CellName && S57CellIdentifier.ProductOf(f.Cell) == CellIdentifier.Product;
    }

    public class S57FeatureIdentifiers : Collection
    {
        public void Add(S57FeatureIdentifier id) => Items.Add(id);
    }

    public class S57Attribute
    {
        public string Acronym { get; set; }
        public string Name => Acronym == "OBJNAM" ? "Object name" : Acronym == "DRVAL1" ? "Depth range value 1" : Acronym == "DRVAL2" ? "Depth range value 2" : Acronym == "VALSOU" ? "Value of sounding" : Acronym;
        public bool IsInProduct(S57Product product) => product != S57Product.PD_WVS;
    }

    public class S57AttributeValue
    {
        public S57Attribute Attribute { get; set; }
        public string Value { get; set; }
    }

    public class S57AttributeValues : Collection
    {
    }

    public class S57FeatureInfo
    {
        readonly Feature feature;
        public S57FeatureInfo(Feature feature) { this.feature = feature; }

        public S57FeatureIdentifier FeatureID => S57FeatureIdentifier.Of(feature);

        public S57ObjectClass ObjectClass => S57ObjectClass.Of(feature.ObjectClass);

        public S57FeatureIdentifiers Slaves
        {
            get
            {
                var ids = new S57FeatureIdentifiers();
                foreach (var s in feature.Slaves) ids.Add(S57FeatureIdentifier.Of(s));
                return ids;
            }
        }

        public S57AttributeValues Attributes
        {
            get
            {
                var values = new S57AttributeValues();
                foreach (var a in feature.Attributes)
                    values.Items.Add(new S57AttributeValue { Attribute = new S57Attribute { Acronym = a.Key }, Value = a.Value });
                return values;
            }
        }
    }

    /// <summary>The features of one cell; a feature filter keeps only the features it names, or one of whose slaves it names.</summary>
    public class S57FeatureQuery
    {
        S57Manager manager;
        S57CellIdentifier cell;
        S57FeatureIdentifiers filter;
        bool filterInclude;

        public void Construct(S57Manager manager, S57CellIdentifier cell)
        {
            this.manager = manager;
            this.cell = cell;
        }

        public void SetFeatureFilter(S57FeatureIdentifiers ids, bool include)
        {
            filter = ids;
            filterInclude = include;
        }

        /// <summary>The features of the cell that are nobody's slave, in the cell's order.</summary>
        public S57FeatureIdentifiers Results
        {
            get
            {
                var ids = new S57FeatureIdentifiers();
                var c = manager.CellList.FirstOrDefault(x => x.Name == cell.CellName && S57CellIdentifier.ProductOf(x) == cell.Product);
                if (c == null) return ids;
                var slaves = c.Features.SelectMany(f => f.Slaves).ToList();
                foreach (var f in c.Features.Where(f => !slaves.Contains(f)))
                {
                    var id = S57FeatureIdentifier.Of(f);
                    if (filter == null || filter.Items.Cast<S57FeatureIdentifier>().Any(x => x.Is(f) || f.Slaves.Any(x.Is)) == filterInclude)
                        ids.Add(id);
                }
                return ids;
            }
        }
    }
}
