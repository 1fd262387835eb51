#pragma warning disable CS8625 // Cannot convert null literal to non-nullable reference type.
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace EncFeatureProperties
{
    partial class Form1
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private ENCX.Library _lib;
        private ENCX.S57Manager _manager;
        private ENCX.S57CatalogueObserver _catNotify = null;
        private TextBox textSencPath;
        private Button button1;
        private ListView listFeatures;
        private ColumnHeader columnFeature;
        private ListView listAttributes;
        private ColumnHeader columnAttribute;
        private ColumnHeader columnName;
        private ListView listCells;
        private ColumnHeader columnCell;
        private SplitContainer splitContainer1;
        private SplitContainer splitContainer2;
        private ColumnHeader columnObjectClass;
        private TextBox textBoxObjectClass;
        private ColumnHeader columnValue;
        private ColumnHeader attrIsInENC;
        private ColumnHeader attrIsInIENC;
        private ColumnHeader attrIsInWVS;
        private ColumnHeader columnProduct;

        private string SencPath()
        {
            var s = System.Configuration.ConfigurationManager.AppSettings["SencPath"];
            if (string.IsNullOrWhiteSpace(s))
            {
                // %ProgramFiles(x86)%\ENCX SDK\senc_demo
                var programFilesDir = System.Environment.Is64BitOperatingSystem
                    ? System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFilesX86)
                    : System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles);
                return System.IO.Path.Combine(programFilesDir, "ENCX SDK", "senc_demo");
            }
            else
                return s;
        }

        private void OnClickDirButton(object sender, EventArgs e)
        {
            FolderBrowserDialog fbd = new FolderBrowserDialog();
            fbd.SelectedPath = textSencPath.Text;
            if (fbd.ShowDialog() == DialogResult.OK)
            {
                BuildCellsList(fbd.SelectedPath);
            }
        }

        private void BuildCellsList(string path)
        {
            try
            {
                textSencPath.Text = path;
                listCells.Items.Clear();

                var init = new ENCX.S57ManagerInitialisationDataClass();
                init.SencPath = textSencPath.Text;
                _manager.OpenSenc2(_lib, init);
            }
            catch (Exception err)
            {
                MessageBox.Show("Error when opening SENC: " + err.ToString());
            }
        }

        private string ToString(ENCX.S57Product product)
        {
            switch (product)
            {
                case ENCX.S57Product.PD_ENC:
                    return "ENC";
                case ENCX.S57Product.PD_IENC:
                    return "IENC";
                case ENCX.S57Product.PD_WVS:
                    return "WVS";
                case ENCX.S57Product.PD_PENC:
                    return "PENC";
                case ENCX.S57Product.PD_AIO:
                    return "AIO";
                case ENCX.S57Product.PD_BENC:
                    return "BENC";
                default:
                    return "Unknown";
            }
        }

        private ENCX.S57Product ProductFromString(string s)
        {
            if (s == "ENC")
                return ENCX.S57Product.PD_ENC;
            else if (s == "IENC")
                return ENCX.S57Product.PD_IENC;
            else if (s == "WVS")
                return ENCX.S57Product.PD_WVS;
            else if (s == "PENC")
                return ENCX.S57Product.PD_PENC;
            else if (s == "AIO")
                return ENCX.S57Product.PD_AIO;
            else if (s == "BENC")
                return ENCX.S57Product.PD_BENC;
            else
                throw new ArgumentException("Unexpected product (" + s + ")");
        }


        private void OnCellsChanged()
        {
            try
            {
                listCells.Items.Clear();

                // get cells
                var geoRect = new ENCX.GeoRectClass();
                geoRect.LatN = 90.0;
                geoRect.LatS = -90.0;
                geoRect.LonW = -180.0;
                geoRect.LonE = 180.0;

                ENCX.S57ProductAndUsages products = _manager.InstalledProducts;

                ENCX.S57CellIdentifiers cellIdentifiers = _manager.Cells(products, geoRect);
                foreach (ENCX.S57CellIdentifier cellIdentifier in cellIdentifiers)
                {
                    listCells.Items.Add(cellIdentifier.CellName).SubItems.Add(ToString(cellIdentifier.Product));
                }
            }
            catch (Exception err)
            {
                MessageBox.Show("Error when opening SENC: " + err.ToString());
            }
        }

        private void OnCellChanged(object sender, System.EventArgs e)
        {
            try
            {
                listFeatures.Items.Clear();
                textBoxObjectClass.Text = "";
                listAttributes.Items.Clear();

                if (listCells.SelectedItems.Count == 1)
                {
                    string cellName = listCells.SelectedItems[0].SubItems[0].Text;
                    string cellProduct = listCells.SelectedItems[0].SubItems[1].Text;
                    ENCX.S57CellIdentifier cellIdentifier = new ENCX.S57CellIdentifierClass();
                    cellIdentifier.Construct(this.ProductFromString(cellProduct), cellName);

                    // get features
                    ENCX.S57FeatureQuery fq = new ENCX.S57FeatureQueryClass();
                    fq.Construct(_manager, cellIdentifier);

                    ENCX.S57FeatureIdentifiers fids = fq.Results;
                    AddFeaturesToList(fids, 0);
                }
            }
            catch (Exception err)
            {
                MessageBox.Show("Error when loading features from cell " + err.ToString());
            }
        }

        private void AddFeaturesToList(ENCX.S57FeatureIdentifiers fids, int indent)
        {
            var padding = new string(' ', indent);

            foreach (ENCX.S57FeatureIdentifier fid in fids)
            {
                ENCX.S57FeatureInfo featureInfo = _manager.FeatureInfo(fid);

                listFeatures.Items.Add(padding + featureInfo.FeatureID.ToString()).SubItems.Add(featureInfo.ObjectClass.Acronym);

                AddFeaturesToList(featureInfo.Slaves, indent + 4);
            }
        }

        private void OnFeatureChanged(object sender, System.EventArgs e)
        {
            try
            {
                textBoxObjectClass.Text = "";
                listAttributes.Items.Clear();

                if ((listCells.SelectedItems.Count == 1) && (listFeatures.SelectedItems.Count == 1))
                {
                    string cellName = listCells.SelectedItems[0].SubItems[0].Text;
                    string cellProduct = listCells.SelectedItems[0].SubItems[1].Text;
                    string featureText = listFeatures.SelectedItems[0].SubItems[0].Text;

                    ENCX.S57CellIdentifier cellIdentifier = new ENCX.S57CellIdentifierClass();
                    cellIdentifier.Construct(this.ProductFromString(cellProduct), cellName);

                    string[] s = featureText.Trim().Split(' ');
                    if (s.Length == 3)
                    {
                        int d1 = s[0].IndexOf("-");
                        int d2 = s[0].IndexOf("-", d1 + 1);
                        if (d1 != -1 && d2 != -1)
                        {
                            string agencyText = s[0].Substring(d2 + 1);

                            ENCX.S57FeatureQuery fqq = new ENCX.S57FeatureQueryClass();
                            fqq.Construct(_manager, cellIdentifier);

                            int agencyValue;
                            long fidnValue;
                            int fidsValue;
                            if (int.TryParse(agencyText, out agencyValue) && long.TryParse(s[1], out fidnValue) && int.TryParse(s[2], out fidsValue))
                            {
                                ENCX.S57FeatureIdentifier fidq = new ENCX.S57FeatureIdentifierClass();
                                fidq.Construct((short)agencyValue, (int)fidnValue, (short)fidsValue, cellIdentifier);

                                ENCX.S57FeatureIdentifiers fidqs = new ENCX.S57FeatureIdentifiersClass();
                                fidqs.Add(fidq);
                                fqq.SetFeatureFilter(fidqs, true);

                                // get features
                                ENCX.S57FeatureIdentifiers fids = fqq.Results;
                                foreach (ENCX.S57FeatureIdentifier fid in fids)
                                {
                                    AddAttributesToList(fid, fidq);
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception err)
            {
                MessageBox.Show("Error when loading object classes from feature " + err.ToString());
            }
        }

        private void AddAttributesToList(ENCX.S57FeatureIdentifier fid, ENCX.S57FeatureIdentifier fidq)
        {
            // get feature info
            ENCX.S57FeatureInfo featureInfo = _manager.FeatureInfo(fid);

            if (fid.Agency == fidq.Agency && fid.FIDN == fidq.FIDN && fid.FIDS == fidq.FIDS && fid.CellIdentifier.CellName == fidq.CellIdentifier.CellName && fid.CellIdentifier.Product == fidq.CellIdentifier.Product)
            {
                var geom = _manager.Geometry(fid);
                string geometryName;
                switch (geom)
                {
                    case ENCX.S57FeatureGeometry.FG_Area:
                        geometryName = "Area";
                        break;
                    case ENCX.S57FeatureGeometry.FG_Line:
                        geometryName = "Line";
                        break;
                    case ENCX.S57FeatureGeometry.FG_None:
                        geometryName = "None";
                        break;
                    case ENCX.S57FeatureGeometry.FG_Point:
                        geometryName = "Point";
                        break;
                    case ENCX.S57FeatureGeometry.FG_Sounding:
                        geometryName = "Sounding";
                        break;
                    default:
                        geometryName = "Unknown";
                        break;
                }

                var products = new List<string>();
                if (featureInfo.ObjectClass.IsInProduct(ENCX.S57Product.PD_ENC))
                    products.Add(ToString(ENCX.S57Product.PD_ENC));
                if (featureInfo.ObjectClass.IsInProduct(ENCX.S57Product.PD_IENC))
                    products.Add(ToString(ENCX.S57Product.PD_IENC));
                if (featureInfo.ObjectClass.IsInProduct(ENCX.S57Product.PD_WVS))
                    products.Add(ToString(ENCX.S57Product.PD_WVS));

                textBoxObjectClass.Text = featureInfo.FeatureID.ToString() + "\r\n" +
                                          "Geometry: " + geometryName + "\r\n" +
                                          "Object Class: " + featureInfo.ObjectClass.Acronym + "  " + featureInfo.ObjectClass.Description + "\r\n" +
                                          "Products: " + string.Join(", ", products.ToArray()) + "\r\n";

                // for each attribute add to list
                foreach (ENCX.S57AttributeValue attributeValue in featureInfo.Attributes)
                {
                    var it = listAttributes.Items.Add(attributeValue.Attribute.Acronym);
                    it.SubItems.Add(attributeValue.Attribute.Name);
                    it.SubItems.Add(attributeValue.Value);
                    it.SubItems.Add(attributeValue.Attribute.IsInProduct(ENCX.S57Product.PD_ENC) ? "Yes" : "No");
                    it.SubItems.Add(attributeValue.Attribute.IsInProduct(ENCX.S57Product.PD_IENC) ? "Yes" : "No");
                    it.SubItems.Add(attributeValue.Attribute.IsInProduct(ENCX.S57Product.PD_WVS) ? "Yes" : "No");
                }
            }

            foreach (ENCX.S57FeatureIdentifier s in featureInfo.Slaves)
            {
                AddAttributesToList(s, fidq);
            }
        }


        private void InitializeComponent()
        {
            textSencPath = new System.Windows.Forms.TextBox();
            button1 = new System.Windows.Forms.Button();
            listFeatures = new System.Windows.Forms.ListView();
            columnFeature = new System.Windows.Forms.ColumnHeader();
            columnObjectClass = new System.Windows.Forms.ColumnHeader();
            listAttributes = new System.Windows.Forms.ListView();
            columnAttribute = new System.Windows.Forms.ColumnHeader();
            columnName = new System.Windows.Forms.ColumnHeader();
            columnValue = new System.Windows.Forms.ColumnHeader();
            attrIsInENC = new System.Windows.Forms.ColumnHeader();
            attrIsInIENC = new System.Windows.Forms.ColumnHeader();
            attrIsInWVS = new System.Windows.Forms.ColumnHeader();
            listCells = new System.Windows.Forms.ListView();
            columnCell = new System.Windows.Forms.ColumnHeader();
            splitContainer1 = new System.Windows.Forms.SplitContainer();
            splitContainer2 = new System.Windows.Forms.SplitContainer();
            textBoxObjectClass = new System.Windows.Forms.TextBox();
            columnProduct = new ColumnHeader();
            splitContainer1.Panel1.SuspendLayout();
            splitContainer1.Panel2.SuspendLayout();
            splitContainer1.SuspendLayout();
            splitContainer2.Panel1.SuspendLayout();
            splitContainer2.Panel2.SuspendLayout();
            splitContainer2.SuspendLayout();
            SuspendLayout();
            // 
            // textSencPath
            // 
            textSencPath.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            textSencPath.Location = new System.Drawing.Point(5, 8);
            textSencPath.Name = "textSencPath";
            textSencPath.ReadOnly = true;
            textSencPath.Size = new System.Drawing.Size(366, 20);
            textSencPath.TabIndex = 2;
            // 
            // button1
            // 
            button1.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            button1.Location = new System.Drawing.Point(377, 9);
            button1.Name = "button1";
            button1.Size = new System.Drawing.Size(29, 19);
            button1.TabIndex = 3;
            button1.Text = "...";
            button1.UseVisualStyleBackColor = true;
            button1.Click += OnClickDirButton;
            // 
            // listFeatures
            // 
            listFeatures.Columns.AddRange(new ColumnHeader[] { columnFeature, columnObjectClass });
            listFeatures.Dock = System.Windows.Forms.DockStyle.Fill;
            listFeatures.FullRowSelect = true;
            listFeatures.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            listFeatures.Location = new System.Drawing.Point(0, 0);
            listFeatures.MultiSelect = false;
            listFeatures.Name = "listFeatures";
            listFeatures.Size = new System.Drawing.Size(307, 250);
            listFeatures.TabIndex = 1;
            listFeatures.UseCompatibleStateImageBehavior = false;
            listFeatures.View = System.Windows.Forms.View.Details;
            listFeatures.SelectedIndexChanged += OnFeatureChanged;
            // 
            // columnFeature
            // 
            columnFeature.Text = "Feature";
            columnFeature.Width = 200;
            // 
            // columnObjectClass
            // 
            columnObjectClass.Text = "ObjectClass";
            columnObjectClass.Width = 120;
            // 
            // listAttributes
            // 
            listAttributes.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            listAttributes.Columns.AddRange(new ColumnHeader[] { columnAttribute, columnName, columnValue, attrIsInENC, attrIsInIENC, attrIsInWVS });
            listAttributes.FullRowSelect = true;
            listAttributes.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            listAttributes.Location = new System.Drawing.Point(0, 74);
            listAttributes.MultiSelect = false;
            listAttributes.Name = "listAttributes";
            listAttributes.Size = new System.Drawing.Size(307, 171);
            listAttributes.TabIndex = 1;
            listAttributes.UseCompatibleStateImageBehavior = false;
            listAttributes.View = System.Windows.Forms.View.Details;
            // 
            // columnAttribute
            // 
            columnAttribute.Text = "Attribute";
            columnAttribute.Width = 80;
            // 
            // columnName
            // 
            columnName.Text = "Description";
            columnName.Width = 160;
            // 
            // columnValue
            // 
            columnValue.Text = "Value";
            columnValue.Width = 160;
            // 
            // attrIsInENC
            // 
            attrIsInENC.Text = "ENC";
            // 
            // attrIsInIENC
            // 
            attrIsInIENC.Text = "IENC";
            // 
            // attrIsInWVS
            // 
            attrIsInWVS.Text = "WVS";
            // 
            // listCells
            // 
            listCells.Columns.AddRange(new ColumnHeader[] { columnCell, columnProduct });
            listCells.Dock = System.Windows.Forms.DockStyle.Fill;
            listCells.FullRowSelect = true;
            listCells.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            listCells.Location = new System.Drawing.Point(0, 0);
            listCells.MultiSelect = false;
            listCells.Name = "listCells";
            listCells.Size = new System.Drawing.Size(99, 499);
            listCells.TabIndex = 1;
            listCells.UseCompatibleStateImageBehavior = false;
            listCells.View = System.Windows.Forms.View.Details;
            listCells.SelectedIndexChanged += OnCellChanged;
            // 
            // columnCell
            // 
            columnCell.Text = "Cell Name";
            columnCell.Width = 100;
            // 
            // splitContainer1
            // 
            splitContainer1.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            splitContainer1.Location = new System.Drawing.Point(1, 36);
            splitContainer1.Name = "splitContainer1";
            // 
            // splitContainer1.Panel1
            // 
            splitContainer1.Panel1.Controls.Add(listCells);
            // 
            // splitContainer1.Panel2
            // 
            splitContainer1.Panel2.Controls.Add(splitContainer2);
            splitContainer1.Size = new System.Drawing.Size(410, 499);
            splitContainer1.SplitterDistance = 99;
            splitContainer1.TabIndex = 4;
            // 
            // splitContainer2
            // 
            splitContainer2.Dock = System.Windows.Forms.DockStyle.Fill;
            splitContainer2.Location = new System.Drawing.Point(0, 0);
            splitContainer2.Name = "splitContainer2";
            splitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // splitContainer2.Panel1
            // 
            splitContainer2.Panel1.Controls.Add(listFeatures);
            // 
            // splitContainer2.Panel2
            // 
            splitContainer2.Panel2.Controls.Add(textBoxObjectClass);
            splitContainer2.Panel2.Controls.Add(listAttributes);
            splitContainer2.Size = new System.Drawing.Size(307, 499);
            splitContainer2.SplitterDistance = 250;
            splitContainer2.TabIndex = 0;
            // 
            // textBoxObjectClass
            // 
            textBoxObjectClass.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            textBoxObjectClass.Location = new System.Drawing.Point(3, 4);
            textBoxObjectClass.Multiline = true;
            textBoxObjectClass.Name = "textBoxObjectClass";
            textBoxObjectClass.ReadOnly = true;
            textBoxObjectClass.Size = new System.Drawing.Size(304, 64);
            textBoxObjectClass.TabIndex = 2;
            // 
            // columnProduct
            // 
            columnProduct.Text = "Product";
            // 
            // Form1
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(411, 535);
            Controls.Add(splitContainer1);
            Controls.Add(button1);
            Controls.Add(textSencPath);
            Name = "Form1";
            Text = "ENC Feature Properties";
            splitContainer1.Panel1.ResumeLayout(false);
            splitContainer1.Panel2.ResumeLayout(false);
            splitContainer1.ResumeLayout(false);
            splitContainer2.Panel1.ResumeLayout(false);
            splitContainer2.Panel2.ResumeLayout(false);
            splitContainer2.Panel2.PerformLayout();
            splitContainer2.ResumeLayout(false);
            ResumeLayout(false);
            PerformLayout();

        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

    }
}
#pragma warning restore CS8625 // Cannot convert null literal to non-nullable reference type.
