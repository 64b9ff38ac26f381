// Does the course viewer's part for the putting tool window, and no more (the viewer belongs to
// the engine, which is not rebuilt here): it opens the window on a course's data folder, prints
// each event as "function parameters", and answers a putt's points with its aim point and flight.
// Usage: PuttExample.exe <course>\data
using System;
using System.IO;
using System.Windows.Forms;
using Editor_x64;
using pelrito;

namespace PuttExample {
    public static class Viewer {
        [STAThread]
        public static void Main(string[] args) {
            Application.Run(Open(args[0], Console.Out));
        }

        public static lnkFullClearAll Open(string sDataFolder, TextWriter log) {
            lnkFullClearAll window = new lnkFullClearAll();
            window.myGenericEvent += (sender, e) => {
                myGenericEventArgs args = (myGenericEventArgs)e;
                log.WriteLine(args.iFunction + " " + args.sParams);
                if (args.iFunction == 1) {
                    window.SetAimPoint(args.sParams);
                    string[] points = args.sParams.TrimEnd('|').Split('|');
                    string sFirst = points[0];
                    string sLast = points[points.Length - 1];
                    window.BuildPuttTrack(Part(sFirst, 0), Part(sFirst, 1), Part(sFirst, 2), Part(sLast, 0), Part(sLast, 1), Part(sLast, 2));
                }
            };
            window.myInit(sDataFolder);
            return window;
        }

        private static double Part(string sPoint, int i) {
            return pelritoUtils.getCSVFieldN(i, sPoint, ",");
        }
    }
}
