/*
 * Drives the putting tool window through the example viewer on a throwaway copy of a course, and
 * checks the events it prints, the settings it saves and the files it writes. xUnit builds a new
 * instance for each test, so each test gets its own course from the constructor. A test opens the
 * window with Open, calls Events to drop what opening or choosing printed, acts through controls
 * found by name, and then reads the new lines, each "function parameters". The shared log is the
 * only channel the tests read events from. Dispose closes the window and the dialog answerer and
 * then deletes the course.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Editor_x64;
using pelrito;
using PuttExample;
using UiSupport;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Editorx64.Tests {
    /// <summary>
    /// The putting window as the example viewer joins it, on a course made from the stand-in
    /// TEMPLATEWORLD with two holes of putts.
    /// </summary>
    public class PuttWindowTests : IDisposable {
        /// <summary>
        /// A fresh folder name under the temp path for each test instance, so no two tests share a
        /// course.
        /// </summary>
        private readonly string _sCourse = Path.Combine(Path.GetTempPath(), "pw" + Guid.NewGuid().ToString("N"));
        private readonly StringWriter _log = new StringWriter();
        /// <summary>
        /// Thirty points as "x,y,z" in invariant culture; the same text, each followed by a bar, is
        /// what the window sends with function 1.
        /// </summary>
        private readonly List<string> _puttLines = new List<string>();
        /// <summary>
        /// Answers queued in Answers are used by the next dialog the window opens, as the
        /// save-flight and folder tests show.
        /// </summary>
        private DialogAnswerer _dialogs;
        private lnkFullClearAll _window;

        public PuttWindowTests() {
            // cp -r copies the template into the folder, which does not exist yet, creating it;
            // WaitForExit keeps the settings below from being written before the copy is done.
            Process.Start("cp", "-r \"" + Ui.RepoPath("stubs", "data", "TEMPLATEWORLD") + "\" \"" + _sCourse + "\"").WaitForExit();
            // Fly mode 1 lets BuildPuttTrack write a flight; the last four keys are the window's
            // saved place, which opening restores.
            foreach (string s in new[] { "PUTFLYMODE=1", "PUTEXTENDFACTOR=0.5", "PUTEXTENDFACTOREND=0.5", "PUTLATERALDIST=2", "PUTFLYPASTOVERLAP=10",
                                         "PUTINITIALCAMERAHGT=1.5", "PUTFINALSEGMENTRAISE=1", "PUTTWHITELINEHGT=0.25",
                                         "lnkFullClearAllLEFT=40", "lnkFullClearAllTOP=50", "lnkFullClearAllWIDTH=420", "lnkFullClearAllHEIGHT=480" }) {
                pelritoUtils.SetSetting(s.Split('=')[0], s.Split('=')[1], Settings);
            }
            // Straight along +x to point 25, then bending towards +y.
            for (int i = 0; i < 30; i++) {
                // Point i lies at x = 0.3i; y stays 0 up to i = 25 (x 7.5) and then rises 0.5 a
                // point, so the last point, i = 29, is 8.7,2.0.
                _puttLines.Add((i * 0.3).ToString("0.0", CultureInfo.InvariantCulture) + "," + (i > 25 ? (i - 25) * 0.5 : 0).ToString("0.0", CultureInfo.InvariantCulture) + ",10");
            }
            // Hole 1 gets all thirty points, and Hole 2 gets only the first three; each CSV starts
            // with a Putt header line.
            WritePutt("Hole 1", "putt1", _puttLines);
            WritePutt("Hole 2", "putt2", _puttLines.Take(3));
            // Empty library files; only their names, without the extension, appear in cboLibs.
            File.WriteAllText(_sCourse + "/data/Fast.putlib", "");
            File.WriteAllText(_sCourse + "/data/Slow.putlib", "");
        }

        public void Dispose() {
            if (_window != null) _window.Dispose();
            if (_dialogs != null) _dialogs.Dispose();
            Directory.Delete(_sCourse, true);
        }

        private string Settings { get { return _sCourse + "/data/CourseSettings.TXT"; } }

        private string PuttsFolder { get { return _sCourse + "/RAWDATA/LiveData/Putts"; } }

        /// <summary>
        /// Matches the parameters of functions 1 and 31: every point is followed by a bar,
        /// including the last, which the viewer trims before splitting.
        /// </summary>
        private string PuttDef { get { return string.Concat(_puttLines.Select(s => s + "|")); } }

        /// <summary>
        /// The track folder for Hole 1, which the window names Hole 01, as the path sent with
        /// function 3 shows.
        /// </summary>
        private string TrackFolder { get { return _sCourse + "/data/tracks/Hole 01/"; } }

        /// <summary>
        /// A putt's name in the window is the CSV file name without its extension.
        /// </summary>
        private void WritePutt(string sHole, string sName, IEnumerable<string> lines) {
            Directory.CreateDirectory(PuttsFolder + "/" + sHole);
            File.WriteAllLines(PuttsFolder + "/" + sHole + "/" + sName + ".CSV", new[] { "Putt" }.Concat(lines));
        }

        private lnkFullClearAll Open() {
            if (_dialogs == null) _dialogs = new DialogAnswerer();
            // Going through Viewer.Open puts events in _log and lets the viewer answer function 1
            // with the aim point and the flight.
            _window = Viewer.Open(_sCourse + "/data", _log);
            _window.Show();
            return _window;
        }

        private T Control<T>(string sName) {
            // Reaches a control by its member name through Ui.Member; a wrong type fails the cast
            // here.
            return (T)Ui.Member(_window, sName);
        }

        /// <summary>
        /// The events printed since the last call.
        /// </summary>
        private List<string> Events() {
            // Empty entries are dropped, but an event with no parameters keeps its trailing space,
            // as in "11 ".
            List<string> events = _log.ToString().Split(new[] { Environment.NewLine }, StringSplitOptions.RemoveEmptyEntries).ToList();
            // Clearing the writer's buffer makes each call return only the lines printed since the
            // last call.
            _log.GetStringBuilder().Clear();
            return events;
        }

        /// <summary>
        /// Hole 1 chosen, its putt list dropped down and the putt chosen, as a person does it.
        /// </summary>
        private void ChoosePutt(string sPutt = "putt1") {
            ComboBox cboHole = Control<ComboBox>("cboHole");
            cboHole.SelectedIndex = cboHole.Items.IndexOf("Hole 1");
            ComboBox cboPutt = Control<ComboBox>("cboPutt");
            // Raising OnDropDown makes the window read the hole's putt files again, so a putt
            // written after opening can still be chosen.
            Ui.Raise(cboPutt, "OnDropDown");
            cboPutt.SelectedIndex = cboPutt.Items.IndexOf(sPutt);
        }

        private void Scroll(string sTrackBar, int iValue) {
            TrackBar track = Control<TrackBar>(sTrackBar);
            track.Value = iValue;
            // Setting Value does not raise Scroll, which WinForms raises only for user moves, so
            // the event is raised here by hand.
            Ui.Raise(track, "OnScroll");
        }

        [Fact]
        public void MyInit_RestoresThePlace_AndListsHolesPuttsLibrariesAndLineHeight() {
            Open();
            // The bounds come from the four lnkFullClearAll settings written in the constructor.
            Assert.Equal(new System.Drawing.Rectangle(40, 50, 420, 480), _window.Bounds);
            // With no PUTTFOLDER setting, the folder is the data folder followed by a backslashed
            // ..\RAWDATA\LiveData\Putts.
            Assert.Equal(_sCourse + "/data\\..\\RAWDATA\\LiveData\\Putts", Control<Label>("lblPuttFolder").Text);
            ComboBox cboHole = Control<ComboBox>("cboHole");
            Assert.Equal(new[] { "Hole 1", "Hole 2" }, cboHole.Items.Cast<string>().OrderBy(s => s));
            // The putt list follows whichever hole the window selects on opening.
            Assert.Equal(new[] { cboHole.Text == "Hole 1" ? "putt1" : "putt2" }, Control<ComboBox>("cboPutt").Items.Cast<string>());
            Assert.Equal(new[] { "Fast", "Slow" }, Control<ComboBox>("cboLibs").Items.Cast<string>().OrderBy(s => s));
            Assert.Equal(0.25m, Control<NumericUpDown>("numericPutHeight").Value);

            _window.Dispose();
            // A saved PUTTFOLDER makes its subfolders the holes; putt2.CSV there is a file, so
            // only Practice is listed.
            pelritoUtils.SetSetting("PUTTFOLDER", PuttsFolder + "/Hole 2", Settings);
            WritePutt("Hole 2/Practice", "p", _puttLines);
            Open();
            Assert.Equal(new[] { "Practice" }, Control<ComboBox>("cboHole").Items.Cast<string>());
        }

        [Fact]
        public void ChoosingOrLoadingAPutt_SendsItsPoints_AndTheListIsReadAgainOnDropDown() {
            Open();
            Events();
            ChoosePutt();
            List<string> events = Events();
            // Choosing sends 1 with every point; the viewer's answer builds the flight, which the
            // window then announces as 3 with the track path.
            Assert.Equal("1 " + PuttDef, events[0]);
            Assert.StartsWith("3 ", events[1]);

            ClickLink("lnkLoad");
            Assert.Equal("1 " + PuttDef, Events()[0]);
            // The points go out as 31 here, and the viewer acts only on 1, so nothing else
            // follows.
            _window.PreparePutt(false);
            Assert.Equal(new[] { "31 " + PuttDef }, Events());

            WritePutt("Hole 1", "putt3", _puttLines);
            Ui.Raise(Control<ComboBox>("cboPutt"), "OnDropDown");
            Assert.Equal(new[] { "putt1", "putt3" }, Control<ComboBox>("cboPutt").Items.Cast<string>().OrderBy(s => s));
        }

        private void ClickLink(string sName) {
            Ui.ClickLink(Control<LinkLabel>(sName));
        }

        [Fact]
        public void AnimatePutt_SendsOn_OrOffThenReset() {
            Open();
            Events();
            Control<CheckBox>("chkPutt").Checked = true;
            Control<CheckBox>("chkPutt").Checked = false;
            // Checking sends 2 ON; unchecking sends 2 OFF and then 11, the same 11 the reset link
            // sends.
            Assert.Equal(new[] { "2 ON", "2 OFF", "11 " }, Events());
        }

        [Fact]
        public void TheSwitchesAndLinks_SendTheirFunctions() {
            Open();
            Events();
            // Unchecking first gives 4 OFF, so the box must open checked, because CheckedChanged
            // fires only on a change.
            Control<CheckBox>("chkProfile").Checked = false;
            Control<CheckBox>("chkProfile").Checked = true;
            ClickLink("lnkProfileSettings");
            ClickLink("lnkFlythroughSettings");
            Control<CheckBox>("chkBalls").Checked = true;
            Control<CheckBox>("chkBalls").Checked = false;
            Control<CheckBox>("chkLabels").Checked = true;
            ClickLink("lnkReset");
            Control<ComboBox>("cboPuttSpeed").SelectedIndex = 2;
            // The viewer reads a decimal point, whatever the person's own numbers use.
            Ui.WithDecimalComma(() => {
                Scroll("trackbarPuttSpeed", 25);
                Scroll("trackVscale", 20);
                Scroll("trackSmoothing", 14);
            });
            Control<ComboBox>("cboLibs").SelectedIndex = Control<ComboBox>("cboLibs").Items.IndexOf("Slow");
            // There are thirteen actions and thirteen events, one per action in order, and the
            // slider values keep a decimal point despite the comma culture.
            Assert.Equal(new[] { "4 OFF", "4 ON", "5 ", "10 ", "6 0,ON", "6 0,OFF", "8 0,ON", "11 ", "12 1.5", "12 2.5", "14 2.0", "15 3.00", "21 Slow" }, Events());
        }

        [Fact]
        public void AimPoint_LiesTowardsPoint25AtTheSlidersShareOfThePutt() {
            Open();
            // The viewer reads a decimal point, whatever the person's own numbers use.
            Ui.WithDecimalComma(() => ChoosePutt());
            Events();
            ClickLink("lnkAnnomateBoth");
            // The first point is 0,0 and the last is 8.7,2.0, which are √(8.7²+2²) = 8.927 apart;
            // point 25, at 7.5,0, lies along +x, so the first aim, 4.463, is half that distance
            // along x.
            Assert.Equal(new[] { "17 0.0,0.0,10|4.463,0.000", "16 4.463,0.000" }, Events());
            // Once both are shown, the link's text changes to the hide wording.
            Assert.Equal("Hide both Aim Point and Line", Control<LinkLabel>("lnkAnnomateBoth").Text);
            // At 100 the aim moves the full 8.927; a slider move sends 16 before 17, the reverse
            // of the link's order.
            Scroll("trackBarAimPointDist", 100);
            Assert.Equal(new[] { "16 8.927,0.000", "17 0.0,0.0,10|8.927,0.000" }, Events());

            // A putt of 25 points keeps the previous aim point.
            WritePutt("Hole 1", "putt25", _puttLines.Take(25));
            // With only points 0 to 24 there is no point 25, and the slider is still at 100 from
            // above.
            ChoosePutt("putt25");
            Events();
            ClickLink("lnkAnnomateBoth");
            Assert.Equal(new[] { "17 0.0,0.0,10|8.927,0.000", "16 8.927,0.000" }, Events());
        }

        [Fact]
        public void PlotLineHeight_IsSaved_AndResendsTheAnimatedPutt() {
            Open();
            ChoosePutt();
            Control<CheckBox>("chkPutt").Checked = true;
            Events();
            // The saved value keeps a decimal point although the culture uses a comma.
            Ui.WithDecimalComma(() => Control<NumericUpDown>("numericPutHeight").Value = 0.3m);
            Assert.Equal("0.3", pelritoUtils.GetSetting("PUTTWHITELINEHGT", Settings));
            List<string> events = Events();
            Assert.Equal("1 " + PuttDef, events[0]);
            // The points are sent again first as 1, and the height change ends with 18; the putt
            // stays animated.
            Assert.Equal("18 ", events.Last());
            Assert.True(Control<CheckBox>("chkPutt").Checked);
        }

        [Fact]
        public void ClearAll_SendsClear_AndThePlusProfileLinkAlsoHidesTheProfile() {
            Open();
            Control<CheckBox>("chkPutt").Checked = true;
            Control<CheckBox>("chkProfile").Checked = true;
            Events();
            ClickLink("linkClearAll");
            // Clear sends 19 and then unchecks chkPutt, which gives its 2 OFF and 11.
            Assert.Equal(new[] { "19 ", "2 OFF", "11 " }, Events());
            ClickLink("linkClearAllWithProfile");
            // This time the profile is unchecked (4 OFF) before 19; chkPutt is already off, so no
            // 2 OFF follows.
            Assert.Equal(new[] { "4 OFF", "19 " }, Events());
        }

        [Fact]
        public void FixFlagToPuttEnd_SendsTheHoleAndTheLastLine_OrNothingToReset() {
            Open();
            ChoosePutt();
            Events();
            Control<CheckBox>("chkMoveFlagToPutt").Checked = true;
            Control<CheckBox>("chkMoveFlagToPutt").Checked = false;
            // Checking sends 20 with the hole number and the putt's last line; unchecking sends 20
            // alone.
            Assert.Equal(new[] { "20 1," + _puttLines.Last(), "20 " }, Events());
        }

        [Fact]
        public void BuildPuttTrack_WritesTheFlightForModes1To4Only() {
            Open();
            ChoosePutt();
            foreach (string sMode in new[] { "1", "3" }) {
                pelritoUtils.SetSetting("PUTFLYMODE", sMode, Settings);
                File.Delete(TrackFolder + "DynamicPuttFlight.track");
                Events();
                // 0,0,10 and 8.7,2,10 are the putt's first and last points; even under a comma
                // culture the track holds no commas.
                Ui.WithDecimalComma(() => _window.BuildPuttTrack(0, 0, 10, 8.7, 2, 10));
                string sTrack = File.ReadAllText(TrackFolder + "DynamicPuttFlight.track");
                Assert.StartsWith("<track time=\"10\">", sTrack);
                Assert.Contains("<key time=\"1\" type=\"4\"", sTrack);
                Assert.DoesNotContain("{", sTrack);
                Assert.DoesNotContain(",", sTrack);
                // The path climbs from the putt folder's LiveData back up to data\tracks, into the
                // chosen hole's folder.
                Assert.Equal(new[] { "3 " + _sCourse + "/data\\..\\RAWDATA\\LiveData\\..\\..\\data\\tracks\\Hole 01\\DynamicPuttFlight.track" }, Events());
            }
            pelritoUtils.SetSetting("PUTFLYMODE", "0", Settings);
            File.Delete(TrackFolder + "DynamicPuttFlight.track");
            // With mode 0 no file is written and nothing is sent.
            _window.BuildPuttTrack(0, 0, 10, 8.7, 2, 10);
            Assert.False(File.Exists(TrackFolder + "DynamicPuttFlight.track"));
            Assert.Empty(Events());
        }

        [Fact]
        public void SaveFlight_CopiesTheFlightToTheTypedName_AndCancelOrEmptyDoesNothing() {
            Open();
            ChoosePutt();
            Events();
            _dialogs.Answers.Enqueue("Approach");
            ClickLink("lnkSaveFlight");
            // The flight built when the putt was chosen is copied unchanged under the typed name.
            Assert.Equal(File.ReadAllText(TrackFolder + "DynamicPuttFlight.track"), File.ReadAllText(TrackFolder + "Approach.track"));
            Assert.Equal(new[] { "3 " + _sCourse + "/data\\..\\RAWDATA\\LiveData\\..\\..\\data\\tracks\\Hole 01\\Approach.track" }, Events());
            // A null answer and then an empty one send nothing, and the folder keeps only its two
            // tracks.
            _dialogs.Answers.Enqueue(null);
            ClickLink("lnkSaveFlight");
            _dialogs.Answers.Enqueue("");
            ClickLink("lnkSaveFlight");
            Assert.Empty(Events());
            Assert.Equal(2, Directory.GetFiles(TrackFolder).Length);
        }

        [Fact]
        public void PuttFolder_IsAskedForSavedAndListed_AMissingOneListsNoHoles_AndEmptyGoesBackToTheDefault() {
            Open();
            WritePutt("Hole 2/Practice", "p", _puttLines);
            _dialogs.Answers.Enqueue(PuttsFolder + "/Hole 2");
            // Clicking the folder label asks for a folder, saves it as PUTTFOLDER and lists its
            // holes and putts again.
            Ui.Raise(Control<Label>("lblPuttFolder"), "OnClick");
            Assert.Equal(PuttsFolder + "/Hole 2", pelritoUtils.GetSetting("PUTTFOLDER", Settings));
            Assert.Equal(new[] { "Practice" }, Control<ComboBox>("cboHole").Items.Cast<string>());
            Assert.Equal(new[] { "p" }, Control<ComboBox>("cboPutt").Items.Cast<string>());

            // A folder that does not exist empties both lists, and the setting and the label still
            // hold it after reopening.
            _dialogs.Answers.Enqueue(PuttsFolder + "/Hole 9");
            Ui.Raise(Control<Label>("lblPuttFolder"), "OnClick");
            Assert.Empty(Control<ComboBox>("cboHole").Items);
            Assert.Empty(Control<ComboBox>("cboPutt").Items);
            _window.Dispose();
            Open();
            Assert.Equal(PuttsFolder + "/Hole 9", Control<Label>("lblPuttFolder").Text);
            Assert.Empty(Control<ComboBox>("cboHole").Items);

            // An empty answer saves the default path again, and both holes are listed.
            _dialogs.Answers.Enqueue("");
            Ui.Raise(Control<Label>("lblPuttFolder"), "OnClick");
            Assert.Equal(_sCourse + "/data\\..\\RAWDATA\\LiveData\\Putts", pelritoUtils.GetSetting("PUTTFOLDER", Settings));
            Assert.Equal(2, Control<ComboBox>("cboHole").Items.Count);
        }

        [Fact]
        public void Closing_SavesThePlaceThenSends9() {
            Open();
            // The window is moved first, so the saved place differs from the opening values.
            _window.Location = new System.Drawing.Point(70, 80);
            Events();
            _window.Close();
            Assert.Equal("70", pelritoUtils.GetSetting("lnkFullClearAllLEFT", Settings));
            Assert.Equal("80", pelritoUtils.GetSetting("lnkFullClearAllTOP", Settings));
            // 9 is the only event sent on closing.
            Assert.Equal(new[] { "9 " }, Events());
        }
    }
}
