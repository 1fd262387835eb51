using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using NUnit.Framework;

namespace Tests
{
    /// <summary>Registers the chart library's stand-in once, as the launcher does for a program.</summary>
    [SetUpFixture]
    public class Setup
    {
        [OneTimeSetUp]
        public void RegisterStandIn() => EncXCOM.Activation.Register();
    }

    /// <summary>Reaches the programs' own (non-public) members as they are written.</summary>
    static class Program
    {
        const BindingFlags All = BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Static;

        public static Type Type(string name) => System.Type.GetType(name, true);

        public static object Call(object target, string method, params object[] args)
        {
            var type = target as Type ?? target.GetType();
            var m = type.GetMethods(All).Where(x => x.Name == method && x.GetParameters().Length == args.Length).OrderBy(x => x.DeclaringType == type ? 0 : 1).First();
            return m.Invoke(target is Type ? null : target, args);
        }

        public static T Field<T>(object target, string name) => (T)target.GetType().GetField(name, All).GetValue(target);

        /// <summary>A mouse event at the pixel of the position in the view of the form's S57Draw, m_draw.</summary>
        public static MouseEventArgs MouseAt(object form, MouseButtons button, int clicks, double lat, double lon)
        {
            ENCX.GeoPoint g = new ENCX.GeoPointClass();
            g.Lat = lat;
            g.Lon = lon;
            ENCX.PixelPoint p = Field<ENCX.S57Draw>(form, "m_draw").GeoPix.Point(g);
            return new MouseEventArgs(button, clicks, (int)Math.Round(p.X), (int)Math.Round(p.Y), 0);
        }

        /// <summary>A new SENC folder with one cell, GB6TEST1, holding a buoy of a class the demo data lacks.</summary>
        public static string BuoySenc()
        {
            string senc = Path.Combine(Path.GetTempPath(), "senc-" + Guid.NewGuid());
            Directory.CreateDirectory(senc);
            File.WriteAllText(Path.Combine(senc, "GB6TEST1.000"), "CELL GB6TEST1\nPRODUCT PD_ENC\nUSAGE 6\nAGENCY 540\nUPDATE 0\nEXTENT 53.6 53.65 -0.1 0.0\nFEATURE 1 1 BOYCAR POINT 53.62 -0.05 | CATCAM=1\n");
            return senc;
        }

        public static string Output(Action action)
        {
            var old = Console.Out;
            var text = new StringWriter();
            Console.SetOut(text);
            try { action(); }
            finally { Console.SetOut(old); }
            return text.ToString();
        }
    }
}
