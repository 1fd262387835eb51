/*
 * Opens the RouteCheckerAsync form and gives it a route, either by simulated double clicks or by
 * filling its point list. It then pumps the message loop until the background check replaces the
 * "Checking route..." label. Results are read through the form's private lists of shallow
 * segments, hits and warning segments, and the area checkboxes are toggled to see how those lists
 * follow them. Further cases cover clearing during and after a check, and a check run against a
 * manager with no SENC open.
 */
using System;
using System.Collections;
using System.Diagnostics;
using System.Linq;
using System.Windows.Forms;
using ENCX;
using NUnit.Framework;

namespace Tests
{
    /// <summary>014: a route of double clicks checked in the background against the demo cells.</summary>
    public class RouteCheckTests
    {
        Form form;

        [SetUp]
        public void Open()
        {
            // The true argument lets Activator use a non-public constructor.
            form = (Form)Activator.CreateInstance(Program.Type("RouteCheckerAsync.FormEnc, RouteCheckerAsync"), true);
            form.Show();
        }

        [TearDown]
        public void Close() => form.Dispose();

        /// <summary>
        /// Two clicks at the pixel where m_draw shows the position, with a null sender.
        /// </summary>
        void DoubleClick(double lat, double lon) => Program.Call(form, "OnControlMouseDoubleClick", null, Program.MouseAt(form, MouseButtons.Left, 2, lat, lon));

        string Label => Program.Field<Label>(form, "lblTimeTaken").Text;

        /// <summary>Runs the form's message loop until the check has answered.</summary>
        void Wait(int milliseconds = 10000)
        {
            var clock = Stopwatch.StartNew();
            // The do-while pumps messages at least once; on timeout it returns quietly, leaving
            // the following asserts to fail.
            do Application.DoEvents(); while (Label == "Checking route..." && clock.ElapsedMilliseconds < milliseconds);
        }

        object[] List(string field) => Program.Field<IList>(form, field).Cast<object>().ToArray();

        [Test]
        public void RouteOverTheShallowBankGivesARedSegmentAndTheWreckAsHit()
        {
            // A wide safety distance, so the wreck at 53.675 N, just off the leg along 53.67 N,
            // counts as a hit.
            Program.Field<NumericUpDown>(form, "safetyDistanceCtrl").Value = 1000;
            DoubleClick(53.67, -0.30);
            DoubleClick(53.67, 0.0);
            Wait();
            StringAssert.EndsWith(" ms", Label);
            var shallow = List("_shallows").Single();
            Assert.That(Program.Field<GeoPoint>(shallow, "ptStart").Lon, Is.EqualTo(-0.16).Within(0.002));
            Assert.That(Program.Field<GeoPoint>(shallow, "ptEnd").Lon, Is.EqualTo(-0.04).Within(0.002));
            // Single throws unless exactly one hit has drawCross set.
            var wreck = List("_hits").Single(h => Program.Field<bool>(h, "drawCross"));
            Assert.That(Program.Field<object>(wreck, "areaType").ToString(), Is.EqualTo("NavigationalHazard"));
            Assert.That(Program.Field<GeoPoint>(wreck, "hitPt").Lat, Is.EqualTo(53.675).Within(1e-9));
            Assert.That(Program.Field<bool>(wreck, "closestPoint"), Is.True);
            Assert.That(List("_warningSegments").Select(w => Program.Field<object>(w, "areaType").ToString()), Is.EqualTo(new[] { "NavigationalHazard" }));

            Program.Field<CheckedListBox>(form, "checkedLBAreas").SetItemChecked(0, false); // InsideSafetyContour
            // Pumping lets the checkbox change reach the form before the shallows list is read
            // again.
            Application.DoEvents();
            Assert.That(List("_shallows"), Is.Empty);
        }

        [Test]
        public void TheFirstCheckUsesTheShownSafetyDistanceAndClearForgetsItsResult()
        {
            Assert.That(Program.Field<NumericUpDown>(form, "safetyDistanceCtrl").Value, Is.EqualTo(10));
            // The wreck at 53.675 N 0.21 W lies 4.6 m from this great-circle leg.
            var route = Program.Field<GeoPoints>(form, "m_lastPointsClicked");
            // Points go straight into the form's list, with no double click, and CheckRoute is its
            // zero-argument method.
            route.AddLatLon(53.675, -0.30);
            route.AddLatLon(53.675, -0.10);
            Program.Call(form, "CheckRoute");
            Wait();
            Assert.That(List("_hits").Select(h => Program.Field<object>(h, "areaType").ToString()), Has.Member("NavigationalHazard"));

            Program.Call(form, "btnClear_Click", null, EventArgs.Empty);
            // After Clear, unchecking an area type must not bring back the hits of the cleared
            // check.
            Program.Field<CheckedListBox>(form, "checkedLBAreas").SetItemChecked(1, false);
            Application.DoEvents();
            Assert.That(List("_hits"), Is.Empty);
        }

        [Test]
        public void ASoundingOnTheRouteKeepsItsDepthUnderACommaCulture()
        {
            Program.Field<NumericUpDown>(form, "safetyDistanceCtrl").Value = 100;
            var culture = System.Threading.Thread.CurrentThread.CurrentCulture;
            // de-DE writes decimals with a comma; the finally restores the thread's culture even
            // if a click or the wait throws.
            System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("de-DE");
            try
            {
                DoubleClick(53.66, -0.14);
                DoubleClick(53.66, -0.10);
                Wait();
            }
            finally { System.Threading.Thread.CurrentThread.CurrentCulture = culture; }
            var sounding = List("_hits").Where(h => Program.Field<bool>(h, "drawCross")).SelectMany(h => Program.Field<IList>(h, "features").Cast<object>()).Single();
            // The depth must come out as 1.4 despite that culture.
            Assert.That(Program.Field<double?>(sounding, "soundingDepth"), Is.EqualTo(1.4));
        }

        [Test]
        public void RouteThroughARestrictedAreaGivesAWarningSegment()
        {
            DoubleClick(53.60, -0.44);
            DoubleClick(53.60, -0.28);
            Wait();
            var warning = List("_warningSegments").Single();
            Assert.That(Program.Field<object>(warning, "areaType").ToString(), Is.EqualTo("RestrictedArea"));
            // The segment begins near -0.40, within a route that starts at -0.44.
            Assert.That(Program.Field<GeoPoint>(warning, "ptStart").Lon, Is.EqualTo(-0.40).Within(0.002));
        }

        [Test]
        public void ClearCancelsTheRunningCheck()
        {
            DoubleClick(53.67, -0.30);
            DoubleClick(53.67, 0.0);
            // Clear comes before any Wait, so the check started by the second click has had no
            // time to answer.
            Program.Call(form, "btnClear_Click", null, EventArgs.Empty);
            // Two seconds of pumping give a late result time to arrive; an empty label and no
            // shallows show that none was applied.
            var clock = Stopwatch.StartNew();
            while (clock.ElapsedMilliseconds < 2000) Application.DoEvents();
            Assert.That(Label, Is.Empty);
            Assert.That(List("_shallows"), Is.Empty);
        }

        [Test]
        public void ACheckWithoutAnOpenSencFails()
        {
            GeoPoints route = new GeoPointsClass();
            route.AddLatLon(53.6, -0.3);
            route.AddLatLon(53.7, -0.1);
            // A fresh S57ManagerClass has no SENC open; the other arguments are the route,
            // great-circle legs, 10 and 0.
            Program.Field<RouteCheck>(form, "m_routeCheck").BeginCheck(route, GeoLineType.GL_GreatCircle, 10, 0, new S57ManagerClass());
            // Setting the label gives Wait its busy text to loop on until the failure message
            // replaces it.
            Program.Field<Label>(form, "lblTimeTaken").Text = "Checking route...";
            Wait();
            Assert.That(Label, Is.EqualTo("Route check failed: No SENC is open"));
        }
    }
}
