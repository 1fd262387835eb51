/*
 * Clicks the EncFeaturesAtPoint sample's chart and reads the HTML pages that its features-at-point
 * object generates. Click turns a latitude and longitude into a left click on the form, and Page
 * asks that object's HTML generator for the page at a URL, so pages are checked without a browser.
 * Links use the clickevent scheme: Navigating cancels them and moves through the object's history
 * list instead.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using ENCX;
using NUnit.Framework;

namespace Tests
{
    /// <summary>017: a click on the chart gives the HTML pages of the features there.</summary>
    public class FeaturesAtPointTests
    {
        static void Click(Form form, double lat, double lon) => Program.Call(form, "OnControlMouseClick", null, Program.MouseAt(form, MouseButtons.Left, 1, lat, lon));

        static string Page(object featuresAtPoint, string url) => Program.Field<HTMLGenerator>(featuresAtPoint, "_htmlGenerator").HTML(url);

        [Test]
        public void ClickOnAWreckShowsItsPageAndItsFeaturePage()
        {
            using (var form = (Form)Activator.CreateInstance(Program.Type("EncFeaturesAtPoint.FormEnc, EncFeaturesAtPoint"), true))
            {
                form.Show();
                Click(form, 53.675, -0.21);
                var pages = Program.Field<object>(form, "_featuresAtPoint");
                Assert.That(Program.Field<List<string>>(pages, "_browserHistory"), Is.EqualTo(new[] { "home" }));
                string home = Page(pages, "home");
                // 53.675 degrees is 53 degrees 40.5 minutes, written with HTML entities for the
                // degree and minute signs.
                StringAssert.StartsWith("<html><body><h1>Features at 53&#176;40.500&#39;N 0&#176;12.", home);
                StringAssert.Contains("</h1><ul><li><a href=\"clickevent:f1\">Wreck Humber wreck</a> (GB5HUMB1-ENC-540 1005 1)</li>", home);
                StringAssert.Contains("Depth area</a> (GB5HUMB1-ENC-540 1001 1)", home);

                var link = new WebBrowserNavigatingEventArgs(new Uri("clickevent:f1"), "");
                // Following clickevent:f1 must cancel the browser's navigation and push f1 onto
                // the history after home.
                Program.Call(pages, "Navigating", null, link);
                Assert.That(link.Cancel, Is.True);
                Assert.That(Program.Field<List<string>>(pages, "_browserHistory"), Is.EqualTo(new[] { "home", "f1" }));
                StringAssert.Contains("<tr><td>Value of sounding</td><td>3.2</td></tr>", Page(pages, "f1"));

                // Back moves the current index to 0 and leaves f1 ahead of it, so going forward is
                // possible.
                Program.Call(pages, "Navigating", null, new WebBrowserNavigatingEventArgs(new Uri("clickevent:back"), ""));
                Assert.That(Program.Field<int>(pages, "_browserHistoryCurrent"), Is.EqualTo(0));
                Assert.That(Program.Call(pages, "get_CanGoForward"), Is.True);
            }
        }

        [Test]
        public void ClickOnAFeatureOfAClassOutsideTheDemoDataShowsItsPage()
        {
            // BuoySenc makes a temporary SENC, which is deleted in finally whatever the outcome.
            string senc = Program.BuoySenc();
            try
            {
                using (var form = (Form)Activator.CreateInstance(Program.Type("EncFeaturesAtPoint.FormEnc, EncFeaturesAtPoint"), true))
                {
                    form.Show();
                    Program.Call(form, "OpenSenc", senc);
                    Click(form, 53.62, -0.05);
                    // A feature whose class has no long name is listed by its class code, BOYCAR.
                    StringAssert.Contains("<li><a href=\"clickevent:f1\">BOYCAR</a> (GB6TEST1-ENC-540 1 1)</li>", Page(Program.Field<object>(form, "_featuresAtPoint"), "home"));
                }
            }
            finally { Directory.Delete(senc, true); }
        }

        [Test]
        public void ClickWhereThereIsNoFeatureSaysSo()
        {
            using (var form = (Form)Activator.CreateInstance(Program.Type("EncFeaturesAtPoint.FormEnc, EncFeaturesAtPoint"), true))
            {
                form.Show();
                GeoPoint sea = new GeoPointClass();
                sea.Lat = 50;
                sea.Lon = -5;
                // The view is moved to 50N 5W, so the click falls where the demo data has no
                // features.
                Program.Field<S57Draw>(form, "m_draw").SetPosition(sea, null);
                Click(form, 50, -5);
                StringAssert.Contains("<p>No features at this position.</p>", Page(Program.Field<object>(form, "_featuresAtPoint"), "home"));
            }
        }
    }
}
