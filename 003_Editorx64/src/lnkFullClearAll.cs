/*
 * A Windows Forms tool window for putts. The user picks a putt CSV from a per-hole folder, and the
 * window sends its points and a set of display toggles to whatever listens on myGenericEvent. It
 * also writes camera flight track files. Every action goes out through RaisePuttEvent as a numeric
 * function code plus a string parameter. myInit must run first, because the live data folder it
 * stores is the root for the settings file, the track folders and the track template. _sEndNode,
 * _sPuttDef, _sAimPoint and _sAimLine carry state between handlers. A flight is built by
 * BuildPuttTrack choosing a style from settings, the style computing keyframe nodes,
 * BuildFlyCamArray formatting them and WriteFlightTrack filling the template and announcing the
 * file.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Windows.Forms;
using pelrito;

namespace Editor_x64 {
    /// <summary>
    /// Several checkboxes use their Enabled flag as a mute: their CheckedChanged handlers raise
    /// nothing while disabled, so code can change Checked without sending events.
    /// </summary>
    public class lnkFullClearAll : Form {
        private Label label2;
        private ComboBox cboHole;
        private Label label1;
        private ComboBox cboPutt;
        private LinkLabel lnkLoad;
        private CheckBox chkPutt;
        private CheckBox chkProfile;
        private LinkLabel lnkProfileSettings;
        private CheckBox chkBalls;
        private CheckBox chkLabels;
        private LinkLabel lnkFlythroughSettings;
        private NumericUpDown numFlightTime;
        private Label label3;
        private LinkLabel lnkReset;
        private Label label4;
        private Label label5;
        private Label lblPuttFolder;
        private GroupBox groupBox1;
        private GroupBox groupBox2;
        private GroupBox groupBox3;
        private Label label6;
        private TrackBar trackVscale;
        private LinkLabel lnkSaveFlight;
        private Label label7;
        private TrackBar trackSmoothing;
        private GroupBox groupBox4;
        private CheckBox chkAimPoint;
        private TrackBar trackBarAimPointDist;
        private CheckBox chkAimPointLine;
        private ComboBox cboPuttSpeed;
        private LinkLabel lnkAnnomateBoth;
        private NumericUpDown numericPutHeight;
        private Label label8;
        private LinkLabel linkClearAll;
        private LinkLabel linkClearAllWithProfile;
        private CheckBox chkMoveFlagToPutt;
        private ComboBox cboLibs;
        private TrackBar trackbarPuttSpeed;

        /// <summary>
        /// Handlers receive a myGenericEventArgs carrying iFunction and sParams, passed as
        /// EventArgs, so subscribers must cast to read them.
        /// </summary>
        public event EventHandler myGenericEvent;

        /// <summary>
        /// Empty until myInit runs. Paths such as "..\\..\\data\\CourseSettings.TXT", the track
        /// folders and the template path are all built relative to it.
        /// </summary>
        private string _sLiveDataFolder = "";
        private string _sAimPoint = "";
        private string _sAimLine = "";
        /// <summary>
        /// The last putt definition given to SetAimPoint, kept so the aim-distance slider can
        /// recompute without a new definition.
        /// </summary>
        private string _sPuttDef = "";
        /// <summary>
        /// The last row of the loaded putt CSV, used as the flag position. It is empty after a hole
        /// change until a putt is loaded again.
        /// </summary>
        private string _sEndNode = "";
        private IContainer components = null;

        public lnkFullClearAll() {
            InitializeComponent();
            // Setting index 0 fires cboPuttSpeed_SelectedIndexChanged. No subscriber can be
            // attached while the constructor runs, so that event reaches nobody.
            cboPuttSpeed.SelectedIndex = 0;
        }

        /// <summary>
        /// Each subfolder of the putt folder is one hole, listed by its folder name. Selecting
        /// index 0 raises cboHole_SelectedIndexChanged, which clears the stored end node. A putt
        /// folder that is not there lists no holes.
        /// </summary>
        private void LoadHoles() {
            cboHole.Items.Clear();
            string sFolder = lblPuttFolder.Text;
            if (!Directory.Exists(sFolder)) return;
            string[] holeDirs = Directory.GetDirectories(sFolder);
            foreach (string sDir in holeDirs) {
                // A folder name containing a dot loses its last dot and the text after it here,
                // e.g. "Hole 1.a" lists as "Hole 1".
                cboHole.Items.Add(Path.GetFileNameWithoutExtension(sDir));
            }
            if (cboHole.Items.Count > 0) {
                cboHole.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Lists the CSV names in the selected hole's subfolder. It builds that path from
        /// cboHole.Text the same way PreparePutt does. With no hole selected the list stays empty.
        /// </summary>
        private void LoadPutts() {
            cboPutt.Items.Clear();
            if (cboHole.SelectedIndex < 0) return;
            string sHole = cboHole.Text;
            string sHoleFolder = lblPuttFolder.Text + "\\" + sHole;
            string[] puttFiles = Directory.GetFiles(sHoleFolder, "*.CSV");
            foreach (string sFile in puttFiles) {
                cboPutt.Items.Add(Path.GetFileNameWithoutExtension(sFile));
            }
        }

        /// <summary>
        /// cboLibs is disabled while it is refilled, so any SelectedIndexChanged raised by clearing
        /// it is ignored by cboLibs_SelectedIndexChanged and sends no function 21.
        /// </summary>
        private void LoadSettingsLibraryList(string sFolder) {
            cboLibs.Enabled = false;
            cboLibs.Items.Clear();
            string[] libFiles = Directory.GetFiles(sFolder, "*.putlib");
            foreach (string sFile in libFiles) {
                cboLibs.Items.Add(Path.GetFileNameWithoutExtension(sFile));
            }
            cboLibs.Enabled = true;
        }

        /// <summary>
        /// Order matters: window position, then the live data folder, then the putt folder (the
        /// setting, or LiveData\Putts if the setting is empty), then the holes, putts and libraries
        /// that depend on it. Example: sDataFolder C:\X\data gives live folder
        /// C:\X\RAWDATA\LiveData, and its "..\\..\\data" resolves back to C:\X\data.
        /// </summary>
        public void myInit(string sDataFolder) {
            string sSettingsFile = sDataFolder + "\\CourseSettings.TXT";
            pelritoUtils.RestoreWindowLocation(this, sSettingsFile);
            _sLiveDataFolder = sDataFolder + "\\..\\RAWDATA\\LiveData";
            lblPuttFolder.Text = pelritoUtils.GetSetting("PUTTFOLDER", sSettingsFile);
            if (lblPuttFolder.Text == "") {
                lblPuttFolder.Text = _sLiveDataFolder + "\\Putts";
            }
            LoadHoles();
            LoadPutts();
            LoadSettingsLibraryList(sDataFolder);
            string sLineHeight = pelritoUtils.GetSetting("PUTTWHITELINEHGT", sSettingsFile);
            if (sLineHeight != "") {
                // Assigning Value raises numericPutHeight_ValueChanged, which writes the height
                // back to the settings. A stored value outside the control's -1 to 5 range makes
                // NumericUpDown throw.
                numericPutHeight.Value = (decimal)pelritoUtils.ToDouble(sLineHeight);
            }
        }

        /// <summary>
        /// The handler is copied to a local first so the null check and the call use the same
        /// delegate. With no subscriber the request is silently dropped.
        /// </summary>
        private void RaisePuttEvent(object sender, int iFunc, string sParam) {
            EventHandler handler = myGenericEvent;
            if (handler != null) {
                myGenericEventArgs args = new myGenericEventArgs();
                args.iFunction = iFunc;
                args.sParams = sParam;
                handler(sender, args);
            }
        }

        private void frmPutt_Load(object sender, EventArgs e) {
        }

        /// <summary>
        /// Sends function 20 with the hole number and the stored end row. Example: "Hole 7" and end
        /// row "1.0,2.0,3.0" give "7,1.0,2.0,3.0". Nothing is sent while no putt has been loaded
        /// since the last hole change.
        /// </summary>
        private void MoveFlagToPutt() {
            if (_sEndNode == "") return;
            string sHoleNumber = cboHole.Text.Replace("Hole ", "");
            RaisePuttEvent(null, 20, sHoleNumber + "," + _sEndNode);
        }

        /// <summary>
        /// Function 20 with an empty parameter, the same code MoveFlagToPutt uses with coordinates.
        /// </summary>
        private void ResetFlagLocation() {
            RaisePuttEvent(null, 20, "");
        }

        /// <summary>
        /// PreparePutt runs first so _sEndNode holds the new putt's last row before the flag is
        /// moved. Unchecking each aim toggle runs its own handler, which sends 16 or 17 with an
        /// empty parameter.
        /// </summary>
        private void cboPutt_SelectedIndexChanged(object sender, EventArgs e) {
            PreparePutt(true);
            if (chkAimPoint.Checked) {
                chkAimPoint.Checked = false;
            }
            if (chkAimPointLine.Checked) {
                chkAimPointLine.Checked = false;
            }
            if (chkMoveFlagToPutt.Checked) {
                MoveFlagToPutt();
            }
        }

        /// <summary>
        /// Reloads the file list on every drop-down, so CSVs added to the hole folder appear
        /// without restarting.
        /// </summary>
        private void cboPutt_DropDown(object sender, EventArgs e) {
            LoadPutts();
        }

        /// <summary>
        /// Each line with more than one comma field contributes "x,y,z|" from its first three
        /// fields, and _sEndNode becomes the last such line. Example: lines "1,2,3,9" and "4,5,6,9"
        /// give "1,2,3|4,5,6|" and _sEndNode "4,5,6,9". If the file is missing, nothing is sent and
        /// _sEndNode keeps its old value.
        /// </summary>
        public void PreparePutt(bool bRemovePuttLine) {
            string sPoints = "";
            string sFile = lblPuttFolder.Text + "\\" + cboHole.Text + "\\" + cboPutt.Text + ".CSV";
            if (File.Exists(sFile)) {
                using (StreamReader reader = new StreamReader(sFile)) {
                    while (true) {
                        string sLine = reader.ReadLine();
                        if (sLine == null) {
                            break;
                        }
                        string[] fields = sLine.Split(',');
                        if (fields.Length > 1) {
                            sPoints = sPoints + fields[0] + "," + fields[1] + "," + fields[2] + "|";
                            _sEndNode = sLine;
                        }
                    }
                }
                // With bRemovePuttLine, the points go out as function 1 and chkPutt is unchecked,
                // which stops the animation through chkPutt_CheckedChanged. Otherwise they go out
                // as function 31 and the animation state is left alone.
                if (bRemovePuttLine) {
                    RaisePuttEvent(null, 1, sPoints);
                    chkPutt.Checked = false;
                }
                if (!bRemovePuttLine) RaisePuttEvent(null, 31, sPoints);
            }
        }

        private void lnkLoad_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) {
            PreparePutt(true);
        }

        /// <summary>
        /// Returns while disabled, which is how numericPutHeight_ValueChanged re-toggles the box
        /// silently. Unchecking sends function 2 "OFF" and then function 11.
        /// </summary>
        private void chkPutt_CheckedChanged(object sender, EventArgs e) {
            if (!chkPutt.Enabled) return;
            if (chkPutt.Checked) {
                RaisePuttEvent(sender, 2, "ON");
            }
            if (!chkPutt.Checked) {
                RaisePuttEvent(sender, 2, "OFF");
                RaisePuttEvent(null, 11, "");
            }
        }

        /// <summary>
        /// Saves the window position to the same settings file myInit read it from (under the data
        /// folder) before sending function 9.
        /// </summary>
        private void frmPutt_FormClosing(object sender, FormClosingEventArgs e) {
            pelritoUtils.SaveWindowLocation(this, _sLiveDataFolder + "\\..\\..\\data\\CourseSettings.TXT");
            RaisePuttEvent(sender, 9, "");
        }

        /// <summary>
        /// Maps 1, 2 and 3 to the point's X, Y and Z; any other part gives 0.
        /// </summary>
        private static double PartValue(FlightNode node, int iPart) {
            if (iPart == 1) return node.dPt.X;
            if (iPart == 2) return node.dPt.Y;
            if (iPart == 3) return node.dPt.Z;
            return 0d;
        }

        /// <summary>
        /// Builds one Bezier-style handle pair. The in and out offsets are a third of the gap to
        /// the previous and next node, or 0 where there is no neighbour. They are averaged into one
        /// tangent, and the out handle is the exact negative of the in handle. Example: times 0,
        /// 0.5, 1 and values 0, 3, 9 at the middle node give in (-0.166667, -1.5) and out
        /// (0.166667, 1.5). At the first node only the out side counts, so the tangent is halved.
        /// </summary>
        private string GenHandles(List<FlightNode> pts, int iInx, int iPart) {
            double dTimeIn = 0d;
            double dValueIn = 0d;
            double dTimeOut = 0d;
            double dValueOut = 0d;
            if (iInx > 0) {
                dTimeIn = (pts[iInx - 1].dTime - pts[iInx].dTime) / 3d;
                dValueIn = (PartValue(pts[iInx - 1], iPart) - PartValue(pts[iInx], iPart)) / 3d;
            }
            if (iInx + 1 < pts.Count) {
                dTimeOut = (pts[iInx + 1].dTime - pts[iInx].dTime) / 3d;
                dValueOut = (PartValue(pts[iInx + 1], iPart) - PartValue(pts[iInx], iPart)) / 3d;
            }
            dTimeIn = (dTimeIn - dTimeOut) / 2d;
            dValueIn = (dValueIn - dValueOut) / 2d;
            dTimeOut = -dTimeIn;
            dValueOut = -dValueIn;
            return " handles=\"" + dTimeIn.ToString("0.000000", CultureInfo.InvariantCulture) + " " + dValueIn.ToString("0.000000", CultureInfo.InvariantCulture) + " " + dTimeOut.ToString("0.000000", CultureInfo.InvariantCulture) + " " + dValueOut.ToString("0.000000", CultureInfo.InvariantCulture) + "\"";
        }

        /// <summary>
        /// Writes a keys_x, keys_y and keys_z block in that order, each listing every node at its
        /// normalised time. All keys are type 4, with handles taken from GenHandles.
        /// </summary>
        private string BuildFlyCamArray(List<FlightNode> nodes) {
            string[] axes = new string[] { "x", "y", "z" };
            string sKeys = "";
            for (int iPart = 1; iPart <= 3; iPart++) {
                string sAxis = axes[iPart - 1];
                sKeys += "<keys_" + sAxis + ">" + Environment.NewLine;
                for (int i = 0; i < nodes.Count; i++) {
                    // Type 4 keys carry the handles. The time uses the default double formatting,
                    // while the value is written with three decimals; both with a decimal point.
                    sKeys += "<key time=\"" + nodes[i].dTime.ToString(CultureInfo.InvariantCulture) + "\" type=\"4\" " + GenHandles(nodes, i, iPart) + ">" + PartValue(nodes[i], iPart).ToString("0.000", CultureInfo.InvariantCulture) + "</key>" + Environment.NewLine;
                }
                sKeys += "</keys_" + sAxis + ">" + Environment.NewLine;
            }
            return sKeys;
        }

        /// <summary>
        /// One type 1 key at time 0 per axis, so the camera looks at one fixed point for the whole
        /// flight. The last block has no trailing newline.
        /// </summary>
        private static string BuildFixedFocusArray(double x, double y, double z) {
            string sFocus = "";
            sFocus += "<keys_x>" + Environment.NewLine + "<key time=\"0\" type=\"1\">" + x.ToString("0.000", CultureInfo.InvariantCulture) + "</key>" + Environment.NewLine + "</keys_x>" + Environment.NewLine;
            sFocus += "<keys_y>" + Environment.NewLine + "<key time=\"0\" type=\"1\">" + y.ToString("0.000", CultureInfo.InvariantCulture) + "</key>" + Environment.NewLine + "</keys_y>" + Environment.NewLine;
            sFocus += "<keys_z>" + Environment.NewLine + "<key time=\"0\" type=\"1\">" + z.ToString("0.000", CultureInfo.InvariantCulture) + "</key>" + Environment.NewLine + "</keys_z>";
            return sFocus;
        }

        /// <summary>
        /// Makes sure the output folder exists before anything is written there. The template is
        /// read fresh on each call from Resources, two levels above the live data folder.
        /// File.ReadAllText throws if it is missing.
        /// </summary>
        private string ReadTrackTemplate(string sTrackFolder) {
            Directory.CreateDirectory(sTrackFolder);
            return File.ReadAllText(_sLiveDataFolder + "\\..\\..\\Resources\\PuttFlight.track");
        }

        /// <summary>
        /// Every build overwrites the same DynamicPuttFlight.track in the hole's folder and then
        /// sends function 3 with its path. The flight time is written rounded to a whole number
        /// with the current culture, e.g. 12.4 becomes "12".
        /// </summary>
        private void WriteFlightTrack(string sTrackFolder, string sTemplate, string sFlyCam, string sFocus, double dTotalFlghtTime) {
            string sTrack = sTemplate.Replace("{FLYCAMARRAY}", sFlyCam);
            sTrack = sTrack.Replace("{FLYCAMFOCUSARRAY}", sFocus);
            sTrack = sTrack.Replace("{TIMEOFFLIGHT}", dTotalFlghtTime.ToString("0"));
            string sTrackFile = sTrackFolder + "\\DynamicPuttFlight.track";
            File.WriteAllText(sTrackFile, sTrack);
            RaisePuttEvent(null, 3, sTrackFile);
        }

        /// <summary>
        /// The PUTFLYMODE setting chooses the style. "1" and "2" use BuildPuttTrackStyle1, with the
        /// overlap angle converted by asRads first. "3" and "4" use BuildPuttTrackStyle2 with their
        /// own settings keys. Any other value, including an empty one, writes no track. The total
        /// time comes from numFlightTime, which is at least 1 and defaults to 10.
        /// </summary>
        public void BuildPuttTrack(double x1, double y1, double z1, double x2, double y2, double z2) {
            string sSettingsFile = _sLiveDataFolder + "\\..\\..\\data\\CourseSettings.TXT";
            string sMode = pelritoUtils.GetSetting("PUTFLYMODE", sSettingsFile);
            double dFlightTime = Convert.ToDouble(numFlightTime.Value);
            if (sMode == "1" || sMode == "2") {
                double dExtendFactor = pelritoUtils.ToDouble(pelritoUtils.GetSetting("PUTEXTENDFACTOR", sSettingsFile));
                double dExtendFactorEnd = pelritoUtils.ToDouble(pelritoUtils.GetSetting("PUTEXTENDFACTOREND", sSettingsFile));
                double dLateralDist = pelritoUtils.ToDouble(pelritoUtils.GetSetting("PUTLATERALDIST", sSettingsFile));
                double dOverlap = pelritoUtils.ToDouble(pelritoUtils.GetSetting("PUTFLYPASTOVERLAP", sSettingsFile));
                double dInitialCamHeight = pelritoUtils.ToDouble(pelritoUtils.GetSetting("PUTINITIALCAMERAHGT", sSettingsFile));
                double dFinalSegmentRaise = pelritoUtils.ToDouble(pelritoUtils.GetSetting("PUTFINALSEGMENTRAISE", sSettingsFile));
                BuildPuttTrackStyle1(sMode, dExtendFactor, dExtendFactorEnd, dLateralDist, pelritoUtils.asRads(dOverlap), dInitialCamHeight, dFinalSegmentRaise, x1, y1, z1, x2, y2, z2, dFlightTime);
            } else if (sMode == "3" || sMode == "4") {
                double dStartBehind = pelritoUtils.ToDouble(pelritoUtils.GetSetting("PUTSTARTBEHIND", sSettingsFile));
                double dPullBack = pelritoUtils.ToDouble(pelritoUtils.GetSetting("PUTPULLBACK", sSettingsFile));
                double dPullSide = pelritoUtils.ToDouble(pelritoUtils.GetSetting("PUTPULLSIDE", sSettingsFile));
                double dInitialCamHeight = pelritoUtils.ToDouble(pelritoUtils.GetSetting("PUTINITIALCAMERAHGT2", sSettingsFile));
                double dFinalSegmentRaise = pelritoUtils.ToDouble(pelritoUtils.GetSetting("PUTFINALSEGMENTRAISE2", sSettingsFile));
                BuildPuttTrackStyle2(sMode, dStartBehind, dPullBack, dPullSide, dInitialCamHeight, dFinalSegmentRaise, x1, y1, z1, x2, y2, z2, dFlightTime);
            }
        }

        /// <summary>
        /// Zero-pads the number of names starting with "Hole", so "Hole 7" becomes "Hole 07" and
        /// "Hole 12" stays as it is. Other names are returned unchanged.
        /// </summary>
        private string mk00holename(string sHoleName) {
            if (sHoleName.StartsWith("Hole")) {
                int iHole = pelritoUtils.ToInt(sHoleName.Replace("Hole ", ""));
                sHoleName = "Hole " + iHole.ToString("00");
            }
            return sHoleName;
        }

        /// <summary>
        /// Mode "2" flips dSide, which mirrors both the lateral offsets and the overlap rotation to
        /// the other side of the putt line. The focus stays fixed on the midpoint of the two putt
        /// ends. Keys run at times 0, dFirstLegTime, 1 - dFirstLegTime and 1, so the two lateral
        /// passes are placed symmetrically in time.
        /// </summary>
        public void BuildPuttTrackStyle1(string sMode, double dExtendFactor, double dExtendFactorEnd, double dLateralDist, double dOverlapRads, double dInitialCamHeight, double dFinalSegmentRaise, double x1, double y1, double z1, double x2, double y2, double z2, double dTotalFlghtTime) {
            double dSide = 1d;
            if (sMode == "2") {
                dSide = -1d;
            }
            string sTrackFolder = _sLiveDataFolder + "\\..\\..\\data\\tracks\\" + mk00holename(cboHole.Text);
            string sTemplate = ReadTrackTemplate(sTrackFolder);
            string sFocus = BuildFixedFocusArray((x1 + x2) / 2d, (y1 + y2) / 2d, (z1 + z2) / 2d);
            double dBearing = pelritoUtils.GetBearing(x1, y1, x2, y2);
            double dDist = pelritoUtils.GetDist(x1, y1, x2, y2);
            List<FlightNode> nodes = new List<FlightNode>();
            // An estimate of the whole path length, used only to turn the first leg into a time
            // fraction. Example: dDist 10, dExtendFactor 0.5, dLateralDist 3 gives (5 + 5 + 3) / 2
            // * 3.14 = 20.41.
            double dPathLength = (dDist * dExtendFactor + dDist / 2d + dLateralDist) / 2d * 3.14;
            double dFirstLeg = pelritoUtils.GetDist(dDist * dExtendFactor, 0d, 0d, dLateralDist) / 1.1;
            double dFirstLegTime = dFirstLeg / dPathLength;
            double x = 0d;
            double y = 0d;
            double z = 0d;
            // x and y are ref outputs, overwritten by each BrgDistCalc2D call, so each node must
            // be added before the next call.
            pelritoUtils.BrgDistCalc2D(x1, y1, dBearing, -(dDist * dExtendFactor), ref x, ref y);
            z = z1 + dInitialCamHeight;
            nodes.Add(new FlightNode(0d, new pelritoUtils.dPT3d(x, y, z)));
            pelritoUtils.BrgDistCalc2D(x1, y1, dBearing + dSide * (Math.PI / 2d), dLateralDist, ref x, ref y);
            // Reuses z from the first node, so the first two nodes share the height z1 +
            // dInitialCamHeight.
            nodes.Add(new FlightNode(dFirstLegTime, new pelritoUtils.dPT3d(x, y, z)));
            pelritoUtils.BrgDistCalc2D(x2, y2, dBearing + dSide * (Math.PI / 2d), dLateralDist, ref x, ref y);
            z = z2 + dInitialCamHeight;
            nodes.Add(new FlightNode(1d - dFirstLegTime, new pelritoUtils.dPT3d(x, y, z)));
            // The end point is measured from x2, y2 along dBearing turned by dOverlapRads against
            // dSide, at dDist * dExtendFactorEnd. It is then raised by dFinalSegmentRaise.
            pelritoUtils.BrgDistCalc2D(x2, y2, dBearing - dSide * dOverlapRads, dDist * dExtendFactorEnd, ref x, ref y);
            z = z2 + dInitialCamHeight + dFinalSegmentRaise;
            nodes.Add(new FlightNode(1d, new pelritoUtils.dPT3d(x, y, z)));
            WriteFlightTrack(sTrackFolder, sTemplate, BuildFlyCamArray(nodes), sFocus, dTotalFlghtTime);
        }

        /// <summary>
        /// The side convention is the reverse of style 1: mode "4" gives +1 and mode "3" gives -1.
        /// The focus moves from a point 10% along the putt (at height z1) at time 0 to the putt
        /// midpoint at time 1.
        /// </summary>
        public void BuildPuttTrackStyle2(string sMode, double dStartBehind, double dPullBack, double dPullSide, double dInitialCamHeight, double dFinalSegmentRaise, double x1, double y1, double z1, double x2, double y2, double z2, double dTotalFlghtTime) {
            double dSide = -1d;
            if (sMode == "4") {
                dSide = 1d;
            }
            string sTrackFolder = _sLiveDataFolder + "\\..\\..\\data\\tracks\\" + mk00holename(cboHole.Text);
            string sTemplate = ReadTrackTemplate(sTrackFolder);
            double x = 0d;
            double y = 0d;
            double z = 0d;
            double dBearing = pelritoUtils.GetBearing(x1, y1, x2, y2);
            double dDist = pelritoUtils.GetDist(x1, y1, x2, y2);
            double xMid = (x1 + x2) / 2d;
            double yMid = (y1 + y2) / 2d;
            double zMid = (z1 + z2) / 2d;
            // This x, y seeds the focus start and must be read into sFocus before the node calls
            // below overwrite it.
            pelritoUtils.BrgDistCalc2D(x1, y1, dBearing, dDist * 0.1, ref x, ref y);
            string sFocus = "";
            sFocus += "<keys_x>" + Environment.NewLine;
            sFocus += "<key time=\"0\" type=\"1\">" + x.ToString("0.000", CultureInfo.InvariantCulture) + "</key>" + Environment.NewLine;
            sFocus += "<key time=\"1\" type=\"1\">" + xMid.ToString("0.000", CultureInfo.InvariantCulture) + "</key>" + Environment.NewLine;
            sFocus += "</keys_x>" + Environment.NewLine;
            sFocus += "<keys_y>" + Environment.NewLine;
            sFocus += "<key time=\"0\" type=\"1\">" + y.ToString("0.000", CultureInfo.InvariantCulture) + "</key>" + Environment.NewLine;
            sFocus += "<key time=\"1\" type=\"1\">" + yMid.ToString("0.000", CultureInfo.InvariantCulture) + "</key>" + Environment.NewLine;
            sFocus += "</keys_y>" + Environment.NewLine;
            sFocus += "<keys_z>" + Environment.NewLine;
            sFocus += "<key time=\"0\" type=\"1\">" + z1.ToString("0.000", CultureInfo.InvariantCulture) + "</key>" + Environment.NewLine;
            sFocus += "<key time=\"1\" type=\"1\">" + zMid.ToString("0.000", CultureInfo.InvariantCulture) + "</key>" + Environment.NewLine;
            sFocus += "</keys_z>";
            List<FlightNode> nodes = new List<FlightNode>();
            // The camera starts dStartBehind back from the putt start and pulls a further
            // dPullBack back by time 0.5 at the same height. It then swings dPullSide sideways and
            // rises for time 1.
            pelritoUtils.BrgDistCalc2D(x1, y1, dBearing, -dStartBehind, ref x, ref y);
            z = z1 + dInitialCamHeight;
            nodes.Add(new FlightNode(0d, new pelritoUtils.dPT3d(x, y, z)));
            pelritoUtils.BrgDistCalc2D(x1, y1, dBearing, -(dStartBehind + dPullBack), ref x, ref y);
            nodes.Add(new FlightNode(0.5, new pelritoUtils.dPT3d(x, y, z)));
            // The origin is the x, y just computed for the half-time node, so this sideways step
            // depends on running after it.
            pelritoUtils.BrgDistCalc2D(x, y, dBearing + dSide * (Math.PI / 2d), dPullSide, ref x, ref y);
            z = z2 + dInitialCamHeight + dFinalSegmentRaise;
            nodes.Add(new FlightNode(1d, new pelritoUtils.dPT3d(x, y, z)));
            WriteFlightTrack(sTrackFolder, sTemplate, BuildFlyCamArray(nodes), sFocus, dTotalFlghtTime);
        }

        /// <summary>
        /// Span is twice the putt length. The camera starts a half span from the midpoint along
        /// dBearing at z2 + 2, passes a third of a span to one side at time 0.4, and reaches the
        /// opposite half-span point at z1 + 2 by 0.8. It then climbs 5 in place to time 1. The
        /// track folder uses cboHole.Text as it is, without mk00holename padding.
        /// </summary>
        public void BuildPuttTrackStyle0(double x1, double y1, double z1, double x2, double y2, double z2, double dTotalFlghtTime) {
            string sTrackFolder = _sLiveDataFolder + "\\..\\..\\data\\tracks\\" + cboHole.Text;
            string sTemplate = ReadTrackTemplate(sTrackFolder);
            double xMid = (x1 + x2) / 2d;
            double yMid = (y1 + y2) / 2d;
            double zMid = (z1 + z2) / 2d;
            string sFocus = BuildFixedFocusArray(xMid, yMid, zMid);
            double dBearing = pelritoUtils.GetBearing(x1, y1, x2, y2);
            double dSpan = pelritoUtils.GetDist(x1, y1, x2, y2) * 2d;
            List<FlightNode> nodes = new List<FlightNode>();
            double xStart = 0d;
            double yStart = 0d;
            double zStart = z2 + 2d;
            pelritoUtils.BrgDistCalc2D(xMid, yMid, dBearing, dSpan / 2d, ref xStart, ref yStart);
            nodes.Add(new FlightNode(0d, new pelritoUtils.dPT3d(xStart, yStart, zStart)));
            double xSide = 0d;
            double ySide = 0d;
            double zSide = zMid + 2d;
            pelritoUtils.BrgDistCalc2D(xMid, yMid, dBearing + Math.PI / 2d, dSpan / 3d, ref xSide, ref ySide);
            nodes.Add(new FlightNode(0.4, new pelritoUtils.dPT3d(xSide, ySide, zSide)));
            double xEnd = 0d;
            double yEnd = 0d;
            double zEnd = z1 + 2d;
            pelritoUtils.BrgDistCalc2D(xMid, yMid, dBearing, -dSpan / 2d, ref xEnd, ref yEnd);
            nodes.Add(new FlightNode(0.8, new pelritoUtils.dPT3d(xEnd, yEnd, zEnd)));
            nodes.Add(new FlightNode(1d, new pelritoUtils.dPT3d(xEnd, yEnd, zEnd + 5d)));
            WriteFlightTrack(sTrackFolder, sTemplate, BuildFlyCamArray(nodes), sFocus, dTotalFlghtTime);
        }

        /// <summary>
        /// Has no Enabled check, so ClearAll(true) unchecking it still sends function 4 "OFF".
        /// </summary>
        private void chkProfile_CheckedChanged(object sender, EventArgs e) {
            if (chkProfile.Checked) RaisePuttEvent(sender, 4, "ON");
            if (!chkProfile.Checked) RaisePuttEvent(sender, 4, "OFF");
        }

        private void lnkProfileSettings_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) {
            RaisePuttEvent(sender, 5, "");
        }

        /// <summary>
        /// Muted while disabled, so the uncheck inside ClearAll sends no function 6.
        /// </summary>
        private void chkBalls_CheckedChanged(object sender, EventArgs e) {
            if (!chkBalls.Enabled) return;
            if (chkBalls.Checked) {
                RaisePuttEvent(sender, 6, "0,ON");
            }
            if (!chkBalls.Checked) {
                RaisePuttEvent(sender, 6, "0,OFF");
            }
        }

        /// <summary>
        /// Has no Enabled check, so even while ClearAll holds it disabled, unchecking it sends
        /// function 8 "0,OFF".
        /// </summary>
        private void chkLabels_CheckedChanged(object sender, EventArgs e) {
            if (chkLabels.Checked) {
                RaisePuttEvent(sender, 8, "0,ON");
            }
            if (!chkLabels.Checked) {
                RaisePuttEvent(sender, 8, "0,OFF");
            }
        }

        private void lnkFlythroughSettings_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) {
            RaisePuttEvent(sender, 10, "");
        }

        /// <summary>
        /// A new flight time only reloads the putt (function 1) and stops the animation. The track
        /// itself is rebuilt only when BuildPuttTrack is called.
        /// </summary>
        private void numFlightTime_ValueChanged(object sender, EventArgs e) {
            PreparePutt(true);
        }

        /// <summary>
        /// If the box was checked, unchecking it runs chkPutt_CheckedChanged, so function 11 goes
        /// out a second time after "OFF".
        /// </summary>
        private void lnkReset_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) {
            RaisePuttEvent(null, 11, "");
            if (chkPutt.Checked) {
                chkPutt.Checked = false;
            }
        }

        /// <summary>
        /// The dialog result is ignored, so the edited text is used either way. An empty entry
        /// falls back to LiveData\Putts. The folder is saved before the lists reload, and holes
        /// load before putts because the putt list depends on the selected hole.
        /// </summary>
        private void lblPuttFolder_Click(object sender, EventArgs e) {
            string sFolder = lblPuttFolder.Text;
            pelritoUtils.ShowInputDialog(ref sFolder, "Enter new Putt folder");
            if (sFolder == "") {
                sFolder = _sLiveDataFolder + "\\Putts";
            }
            lblPuttFolder.Text = sFolder;
            string sSettingsFile = _sLiveDataFolder + "\\..\\..\\data\\CourseSettings.TXT";
            pelritoUtils.SetSetting("PUTTFOLDER", sFolder, sSettingsFile);
            LoadHoles();
            LoadPutts();
        }

        private void trackVscale_Scroll(object sender, EventArgs e) {
            // Slider 0 to 20 becomes "0.0" to "2.0"; the default of 10 sends "1.0".
            float fScale = trackVscale.Value / 10f;
            RaisePuttEvent(null, 14, fScale.ToString("0.0", CultureInfo.InvariantCulture));
        }

        /// <summary>
        /// Copies the last generated DynamicPuttFlight.track under the entered name, defaulting to
        /// the putt name, into the zero-padded hole folder, then sends function 3 with the copy's
        /// path. Cancel or an empty name does nothing.
        /// </summary>
        private void lnkSaveFlight_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) {
            string sName = cboPutt.Text;
            if (pelritoUtils.ShowInputDialog(ref sName, "Save as Flight") == DialogResult.OK) {
                if (sName == "") return;
                string sHole = cboHole.Text;
                if (sHole.StartsWith("Hole")) {
                    int iHole = pelritoUtils.ToInt(sHole.Replace("Hole ", ""));
                    sHole = "Hole " + iHole.ToString("00");
                }
                string sTrackFolder = _sLiveDataFolder + "\\..\\..\\data\\tracks\\" + sHole;
                Directory.CreateDirectory(sTrackFolder);
                string sTrackFile = sTrackFolder + "\\" + sName + ".track";
                pelritoUtils.CopyFile(sTrackFolder + "\\DynamicPuttFlight.track", sTrackFile);
                RaisePuttEvent(null, 3, sTrackFile);
            }
        }

        /// <summary>
        /// Piecewise mapping: below 10 the position is divided by 10 (0 to 0.90), 10 gives 1.00,
        /// and above 10 each step adds 0.5 (14 gives 3.00, 20 gives 6.00).
        /// </summary>
        private void trackSmoothing_Scroll(object sender, EventArgs e) {
            float fPos = trackSmoothing.Value;
            float fSmoothing = 1f;
            if (fPos > 10f) {
                fSmoothing = 1f + (fPos - 10f) / 2f;
            }
            if (fPos < 10f) {
                fSmoothing = fPos / 10f;
            }
            RaisePuttEvent(null, 15, fSmoothing.ToString("0.00", CultureInfo.InvariantCulture));
        }

        /// <summary>
        /// While disabled, neither the function 16 event nor the Show/Hide swap in the combined
        /// link's text happens.
        /// </summary>
        private void chkAimPoint_CheckedChanged(object sender, EventArgs e) {
            if (chkAimPoint.Enabled) {
                if (!chkAimPoint.Checked) {
                    RaisePuttEvent(sender, 16, "");
                    lnkAnnomateBoth.Text = lnkAnnomateBoth.Text.Replace("Hide", "Show");
                }
                if (chkAimPoint.Checked) {
                    RaisePuttEvent(sender, 16, _sAimPoint);
                    lnkAnnomateBoth.Text = lnkAnnomateBoth.Text.Replace("Show", "Hide");
                }
            }
        }

        private void chkAimPointLine_CheckedChanged(object sender, EventArgs e) {
            if (chkAimPointLine.Enabled) {
                if (!chkAimPointLine.Checked) {
                    RaisePuttEvent(sender, 17, "");
                }
                if (chkAimPointLine.Checked) {
                    RaisePuttEvent(sender, 17, _sAimLine);
                }
            }
        }

        /// <summary>
        /// An empty argument reuses the stored definition. The definition needs more than 26
        /// "|"-separated nodes: the direction runs from node 0 towards node 25. The end is the
        /// second-to-last element, since a trailing "|" leaves the last one empty. Example: slider
        /// 50 and putt length 8 put the aim point 4 from the start.
        /// </summary>
        public void SetAimPoint(string sPuttDef) {
            if (sPuttDef != "") {
                _sPuttDef = sPuttDef;
            }
            if (_sPuttDef != "") {
                string[] nodes = _sPuttDef.Split('|');
                if (nodes.Length > 26) {
                    string[] startNode = nodes[0].Split(',');
                    string[] directionNode = nodes[25].Split(',');
                    string[] endNode = nodes[nodes.Length - 2].Split(',');
                    double xStart = pelritoUtils.ToDouble(startNode[0]);
                    double yStart = pelritoUtils.ToDouble(startNode[1]);
                    double xDirection = pelritoUtils.ToDouble(directionNode[0]);
                    double yDirection = pelritoUtils.ToDouble(directionNode[1]);
                    double xEnd = pelritoUtils.ToDouble(endNode[0]);
                    double yEnd = pelritoUtils.ToDouble(endNode[1]);
                    double dPuttLength = (float)pelritoUtils.GetDist(xStart, yStart, xEnd, yEnd);
                    double dAimDist = trackBarAimPointDist.Value / 100d * dPuttLength;
                    double dBearing = pelritoUtils.GetBearing(xStart, yStart, xDirection, yDirection);
                    double xAim = 0d;
                    double yAim = 0d;
                    pelritoUtils.BrgDistCalc2D(xStart, yStart, dBearing, dAimDist, ref xAim, ref yAim);
                    _sAimPoint = xAim.ToString("0.000", CultureInfo.InvariantCulture) + "," + yAim.ToString("0.000", CultureInfo.InvariantCulture);
                }
                // Runs even with 26 or fewer nodes, so the line then pairs the new start with
                // whatever _sAimPoint already held.
                _sAimLine = nodes[0] + "|" + _sAimPoint;
            }
        }

        /// <summary>
        /// Recomputes from the stored definition and resends only the overlays that are currently
        /// shown.
        /// </summary>
        private void trackBarAimPointDist_Scroll(object sender, EventArgs e) {
            SetAimPoint("");
            if (chkAimPoint.Checked) {
                RaisePuttEvent(sender, 16, _sAimPoint);
            }
            if (chkAimPointLine.Checked) {
                RaisePuttEvent(sender, 17, _sAimLine);
            }
        }

        private void cboPuttSpeed_SelectedIndexChanged(object sender, EventArgs e) {
            string sSpeed = cboPuttSpeed.Text;
            RaisePuttEvent(null, 12, sSpeed);
        }

        /// <summary>
        /// The aim point box decides the direction for both. Showing checks the line first and the
        /// point second, and each check sends its own event.
        /// </summary>
        private void lnkAnnomateBoth_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) {
            if (!chkAimPoint.Checked) {
                chkAimPointLine.Checked = true;
                chkAimPoint.Checked = true;
            } else {
                chkAimPoint.Checked = false;
                chkAimPointLine.Checked = false;
            }
        }

        /// <summary>
        /// The height is persisted first. If the putt is animating, chkPutt is disabled so that
        /// PreparePutt's uncheck and the recheck below send no function 2 or 11. Function 18 goes
        /// out in between, and the box ends checked and enabled again. myInit's assignment of Value
        /// also runs this.
        /// </summary>
        private void numericPutHeight_ValueChanged(object sender, EventArgs e) {
            string sSettingsFile = _sLiveDataFolder + "\\..\\..\\data\\CourseSettings.TXT";
            string sHeight = numericPutHeight.Value.ToString(CultureInfo.InvariantCulture);
            pelritoUtils.SetSetting("PUTTWHITELINEHGT", sHeight, sSettingsFile);
            if (chkPutt.Checked) {
                chkPutt.Enabled = false;
                PreparePutt(true);
                RaisePuttEvent(sender, 18, "");
                chkPutt.Checked = true;
                chkPutt.Enabled = true;
            }
            if (chkMoveFlagToPutt.Checked) {
                MoveFlagToPutt();
            }
        }

        /// <summary>
        /// Sends function 19, then mutes the checkboxes that have an Enabled guard before
        /// unchecking all four, so only chkLabels still reports. Finally, if the putt was
        /// animating, stopping it sends function 2 "OFF" and 11.
        /// </summary>
        private void ClearAll(bool bHideProfile) {
            if (bHideProfile) {
                if (chkProfile.Checked) {
                    chkProfile.Checked = false;
                }
            }
            RaisePuttEvent(null, 19, "");
            chkBalls.Enabled = false;
            chkLabels.Enabled = false;
            chkAimPointLine.Enabled = false;
            chkAimPoint.Enabled = false;
            chkBalls.Checked = false;
            chkLabels.Checked = false;
            chkAimPointLine.Checked = false;
            chkAimPoint.Checked = false;
            chkBalls.Enabled = true;
            chkLabels.Enabled = true;
            chkAimPointLine.Enabled = true;
            chkAimPoint.Enabled = true;
            if (chkPutt.Checked) {
                chkPutt.Checked = false;
            }
        }

        private void linkClearAll_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) {
            ClearAll(false);
        }

        private void linkClearAllWithProfile_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) {
            ClearAll(true);
        }

        /// <summary>
        /// Clears the end row so MoveFlagToPutt cannot send a point from the previous hole's putt.
        /// </summary>
        private void cboHole_SelectedIndexChanged(object sender, EventArgs e) {
            _sEndNode = "";
        }

        private void chkMoveFlagToPutt_CheckedChanged(object sender, EventArgs e) {
            if (chkMoveFlagToPutt.Checked) {
                MoveFlagToPutt();
            } else {
                ResetFlagLocation();
            }
        }

        private void cboLibs_SelectedIndexChanged(object sender, EventArgs e) {
            // The parameter is the library file name without .putlib. Changes made while the list
            // is being refilled are skipped because the box is disabled then.
            if (cboLibs.Enabled) RaisePuttEvent(sender, 21, cboLibs.Text);
        }

        /// <summary>
        /// The slider's 10 to 50 range becomes "1.0" to "5.0". Values under 1 are raised to 1.
        /// </summary>
        private void trackbarPuttSpeed_Scroll(object sender, EventArgs e) {
            double dSpeed = trackbarPuttSpeed.Value / 10d;
            if (dSpeed < 1d) dSpeed = 1d;
            RaisePuttEvent(null, 12, dSpeed.ToString("0.0", CultureInfo.InvariantCulture));
        }

        protected override void Dispose(bool disposing) {
            if (disposing && components != null) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Sets each control's range and default, which the handlers rely on: numFlightTime is at
        /// least 1 (default 10), numericPutHeight runs from -1 to 5 in 0.01 steps (default 0.05),
        /// trackVscale and trackSmoothing run 0 to 20 (default 10), trackBarAimPointDist runs 0 to
        /// 100 (default 50), and trackbarPuttSpeed runs 10 to 50.
        /// </summary>
        private void InitializeComponent() {
            this.label2 = new Label();
            this.cboHole = new ComboBox();
            this.label1 = new Label();
            this.cboPutt = new ComboBox();
            this.lnkLoad = new LinkLabel();
            this.chkPutt = new CheckBox();
            this.chkProfile = new CheckBox();
            this.lnkProfileSettings = new LinkLabel();
            this.chkBalls = new CheckBox();
            this.chkLabels = new CheckBox();
            this.lnkFlythroughSettings = new LinkLabel();
            this.numFlightTime = new NumericUpDown();
            this.label3 = new Label();
            this.lnkReset = new LinkLabel();
            this.label4 = new Label();
            this.label5 = new Label();
            this.lblPuttFolder = new Label();
            this.groupBox1 = new GroupBox();
            this.cboLibs = new ComboBox();
            this.label7 = new Label();
            this.trackSmoothing = new TrackBar();
            this.label6 = new Label();
            this.trackVscale = new TrackBar();
            this.groupBox2 = new GroupBox();
            this.chkMoveFlagToPutt = new CheckBox();
            this.numericPutHeight = new NumericUpDown();
            this.label8 = new Label();
            this.cboPuttSpeed = new ComboBox();
            this.groupBox3 = new GroupBox();
            this.lnkSaveFlight = new LinkLabel();
            this.groupBox4 = new GroupBox();
            this.lnkAnnomateBoth = new LinkLabel();
            this.chkAimPointLine = new CheckBox();
            this.trackBarAimPointDist = new TrackBar();
            this.chkAimPoint = new CheckBox();
            this.linkClearAll = new LinkLabel();
            this.linkClearAllWithProfile = new LinkLabel();
            this.trackbarPuttSpeed = new TrackBar();
            ((ISupportInitialize)this.numFlightTime).BeginInit();
            this.groupBox1.SuspendLayout();
            ((ISupportInitialize)this.trackSmoothing).BeginInit();
            ((ISupportInitialize)this.trackVscale).BeginInit();
            this.groupBox2.SuspendLayout();
            ((ISupportInitialize)this.numericPutHeight).BeginInit();
            this.groupBox3.SuspendLayout();
            this.groupBox4.SuspendLayout();
            ((ISupportInitialize)this.trackBarAimPointDist).BeginInit();
            ((ISupportInitialize)this.trackbarPuttSpeed).BeginInit();
            this.SuspendLayout();
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.ForeColor = Color.FromArgb(222, 222, 222);
            this.label2.Location = new Point(10, 46);
            this.label2.Name = "label2";
            this.label2.Size = new Size(29, 13);
            this.label2.TabIndex = 5;
            this.label2.Text = "Hole";
            // 
            // cboHole
            // 
            this.cboHole.DropDownHeight = 200;
            this.cboHole.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cboHole.FlatStyle = FlatStyle.Flat;
            this.cboHole.FormattingEnabled = true;
            this.cboHole.IntegralHeight = false;
            this.cboHole.Location = new Point(51, 42);
            this.cboHole.Name = "cboHole";
            this.cboHole.Size = new Size(67, 21);
            this.cboHole.TabIndex = 4;
            this.cboHole.SelectedIndexChanged += new EventHandler(this.cboHole_SelectedIndexChanged);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.ForeColor = Color.FromArgb(222, 222, 222);
            this.label1.Location = new Point(141, 46);
            this.label1.Name = "label1";
            this.label1.Size = new Size(26, 13);
            this.label1.TabIndex = 7;
            this.label1.Text = "Putt";
            // 
            // cboPutt
            // 
            this.cboPutt.DropDownHeight = 200;
            this.cboPutt.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cboPutt.FlatStyle = FlatStyle.Flat;
            this.cboPutt.FormattingEnabled = true;
            this.cboPutt.IntegralHeight = false;
            this.cboPutt.Location = new Point(173, 42);
            this.cboPutt.Name = "cboPutt";
            this.cboPutt.Size = new Size(214, 21);
            this.cboPutt.TabIndex = 6;
            this.cboPutt.DropDown += new EventHandler(this.cboPutt_DropDown);
            this.cboPutt.SelectedIndexChanged += new EventHandler(this.cboPutt_SelectedIndexChanged);
            // 
            // lnkLoad
            // 
            this.lnkLoad.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.lnkLoad.AutoSize = true;
            this.lnkLoad.LinkColor = Color.FromArgb(222, 222, 222);
            this.lnkLoad.Location = new Point(347, -4);
            this.lnkLoad.Name = "lnkLoad";
            this.lnkLoad.Size = new Size(31, 13);
            this.lnkLoad.TabIndex = 10;
            this.lnkLoad.TabStop = true;
            this.lnkLoad.Text = "Load";
            this.lnkLoad.Visible = false;
            this.lnkLoad.LinkClicked += new LinkLabelLinkClickedEventHandler(this.lnkLoad_LinkClicked);
            // 
            // chkPutt
            // 
            this.chkPutt.AutoSize = true;
            this.chkPutt.FlatStyle = FlatStyle.Flat;
            this.chkPutt.ForeColor = Color.FromArgb(222, 222, 222);
            this.chkPutt.Location = new Point(17, 40);
            this.chkPutt.Name = "chkPutt";
            this.chkPutt.Size = new Size(83, 17);
            this.chkPutt.TabIndex = 11;
            this.chkPutt.Text = "Animate Putt";
            this.chkPutt.UseVisualStyleBackColor = true;
            this.chkPutt.CheckedChanged += new EventHandler(this.chkPutt_CheckedChanged);
            // 
            // chkProfile
            // 
            this.chkProfile.AutoSize = true;
            this.chkProfile.Checked = true;
            this.chkProfile.CheckState = CheckState.Checked;
            this.chkProfile.FlatStyle = FlatStyle.Flat;
            this.chkProfile.ForeColor = Color.FromArgb(222, 222, 222);
            this.chkProfile.Location = new Point(17, 17);
            this.chkProfile.Name = "chkProfile";
            this.chkProfile.Size = new Size(82, 17);
            this.chkProfile.TabIndex = 12;
            this.chkProfile.Text = "Show Profile";
            this.chkProfile.UseVisualStyleBackColor = true;
            this.chkProfile.CheckedChanged += new EventHandler(this.chkProfile_CheckedChanged);
            // 
            // lnkProfileSettings
            // 
            this.lnkProfileSettings.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.lnkProfileSettings.AutoSize = true;
            this.lnkProfileSettings.LinkColor = Color.FromArgb(222, 222, 222);
            this.lnkProfileSettings.Location = new Point(310, 19);
            this.lnkProfileSettings.Name = "lnkProfileSettings";
            this.lnkProfileSettings.Size = new Size(43, 13);
            this.lnkProfileSettings.TabIndex = 13;
            this.lnkProfileSettings.TabStop = true;
            this.lnkProfileSettings.Text = "Options";
            this.lnkProfileSettings.LinkClicked += new LinkLabelLinkClickedEventHandler(this.lnkProfileSettings_LinkClicked);
            // 
            // chkBalls
            // 
            this.chkBalls.AutoSize = true;
            this.chkBalls.FlatStyle = FlatStyle.Flat;
            this.chkBalls.ForeColor = Color.FromArgb(222, 222, 222);
            this.chkBalls.Location = new Point(17, 17);
            this.chkBalls.Name = "chkBalls";
            this.chkBalls.Size = new Size(40, 17);
            this.chkBalls.TabIndex = 14;
            this.chkBalls.Text = "Ball";
            this.chkBalls.UseVisualStyleBackColor = true;
            this.chkBalls.CheckedChanged += new EventHandler(this.chkBalls_CheckedChanged);
            // 
            // chkLabels
            // 
            this.chkLabels.AutoSize = true;
            this.chkLabels.FlatStyle = FlatStyle.Flat;
            this.chkLabels.ForeColor = Color.FromArgb(222, 222, 222);
            this.chkLabels.Location = new Point(148, 19);
            this.chkLabels.Name = "chkLabels";
            this.chkLabels.Size = new Size(77, 17);
            this.chkLabels.TabIndex = 15;
            this.chkLabels.Text = "Player label";
            this.chkLabels.UseVisualStyleBackColor = true;
            this.chkLabels.CheckedChanged += new EventHandler(this.chkLabels_CheckedChanged);
            // 
            // lnkFlythroughSettings
            // 
            this.lnkFlythroughSettings.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.lnkFlythroughSettings.AutoSize = true;
            this.lnkFlythroughSettings.LinkColor = Color.FromArgb(222, 222, 222);
            this.lnkFlythroughSettings.Location = new Point(309, 16);
            this.lnkFlythroughSettings.Name = "lnkFlythroughSettings";
            this.lnkFlythroughSettings.Size = new Size(43, 13);
            this.lnkFlythroughSettings.TabIndex = 16;
            this.lnkFlythroughSettings.TabStop = true;
            this.lnkFlythroughSettings.Text = "Options";
            this.lnkFlythroughSettings.LinkClicked += new LinkLabelLinkClickedEventHandler(this.lnkFlythroughSettings_LinkClicked);
            // 
            // numFlightTime
            // 
            this.numFlightTime.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.numFlightTime.Location = new Point(67, 14);
            this.numFlightTime.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            this.numFlightTime.Name = "numFlightTime";
            this.numFlightTime.Size = new Size(50, 20);
            this.numFlightTime.TabIndex = 21;
            this.numFlightTime.Value = new decimal(new int[] { 10, 0, 0, 0 });
            this.numFlightTime.ValueChanged += new EventHandler(this.numFlightTime_ValueChanged);
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.ForeColor = Color.FromArgb(222, 222, 222);
            this.label3.Location = new Point(17, 17);
            this.label3.Name = "label3";
            this.label3.Size = new Size(44, 13);
            this.label3.TabIndex = 22;
            this.label3.Text = "Flt Time";
            // 
            // lnkReset
            // 
            this.lnkReset.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.lnkReset.AutoSize = true;
            this.lnkReset.LinkColor = Color.FromArgb(222, 222, 222);
            this.lnkReset.Location = new Point(318, 40);
            this.lnkReset.Name = "lnkReset";
            this.lnkReset.Size = new Size(35, 13);
            this.lnkReset.TabIndex = 23;
            this.lnkReset.TabStop = true;
            this.lnkReset.Text = "Reset";
            this.lnkReset.LinkClicked += new LinkLabelLinkClickedEventHandler(this.lnkReset_LinkClicked);
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.ForeColor = Color.FromArgb(222, 222, 222);
            this.label4.Location = new Point(145, 42);
            this.label4.Name = "label4";
            this.label4.Size = new Size(36, 13);
            this.label4.TabIndex = 25;
            this.label4.Text = "speed";
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.ForeColor = Color.FromArgb(222, 222, 222);
            this.label5.Location = new Point(10, 12);
            this.label5.Name = "label5";
            this.label5.Size = new Size(58, 13);
            this.label5.TabIndex = 27;
            this.label5.Text = "Putt Folder";
            // 
            // lblPuttFolder
            // 
            this.lblPuttFolder.BackColor = Color.White;
            this.lblPuttFolder.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0);
            this.lblPuttFolder.ForeColor = Color.Black;
            this.lblPuttFolder.Location = new Point(83, 9);
            this.lblPuttFolder.Name = "lblPuttFolder";
            this.lblPuttFolder.Size = new Size(304, 20);
            this.lblPuttFolder.TabIndex = 37;
            this.lblPuttFolder.Text = "<Standard LIVEDATA Folder>";
            this.lblPuttFolder.TextAlign = ContentAlignment.MiddleLeft;
            this.lblPuttFolder.Click += new EventHandler(this.lblPuttFolder_Click);
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.cboLibs);
            this.groupBox1.Controls.Add(this.label7);
            this.groupBox1.Controls.Add(this.trackSmoothing);
            this.groupBox1.Controls.Add(this.label6);
            this.groupBox1.Controls.Add(this.trackVscale);
            this.groupBox1.Controls.Add(this.chkProfile);
            this.groupBox1.Controls.Add(this.lnkReset);
            this.groupBox1.Controls.Add(this.lnkProfileSettings);
            this.groupBox1.ForeColor = Color.White;
            this.groupBox1.Location = new Point(25, 242);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new Size(367, 98);
            this.groupBox1.TabIndex = 38;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Profile";
            // 
            // cboLibs
            // 
            this.cboLibs.DropDownHeight = 200;
            this.cboLibs.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cboLibs.FlatStyle = FlatStyle.Flat;
            this.cboLibs.FormattingEnabled = true;
            this.cboLibs.IntegralHeight = false;
            this.cboLibs.Location = new Point(109, 17);
            this.cboLibs.Name = "cboLibs";
            this.cboLibs.Size = new Size(190, 21);
            this.cboLibs.TabIndex = 28;
            this.cboLibs.SelectedIndexChanged += new EventHandler(this.cboLibs_SelectedIndexChanged);
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.ForeColor = Color.FromArgb(222, 222, 222);
            this.label7.Location = new Point(13, 68);
            this.label7.Name = "label7";
            this.label7.Size = new Size(57, 13);
            this.label7.TabIndex = 27;
            this.label7.Text = "Smoothing";
            // 
            // trackSmoothing
            // 
            this.trackSmoothing.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            this.trackSmoothing.AutoSize = false;
            this.trackSmoothing.Location = new Point(103, 66);
            this.trackSmoothing.Maximum = 20;
            this.trackSmoothing.Name = "trackSmoothing";
            this.trackSmoothing.Size = new Size(141, 23);
            this.trackSmoothing.TabIndex = 26;
            this.trackSmoothing.TickFrequency = 10;
            this.trackSmoothing.TickStyle = TickStyle.None;
            this.trackSmoothing.Value = 10;
            this.trackSmoothing.Scroll += new EventHandler(this.trackSmoothing_Scroll);
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.ForeColor = Color.FromArgb(222, 222, 222);
            this.label6.Location = new Point(13, 42);
            this.label6.Name = "label6";
            this.label6.Size = new Size(72, 13);
            this.label6.TabIndex = 25;
            this.label6.Text = "Vertical Scale";
            // 
            // trackVscale
            // 
            this.trackVscale.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            this.trackVscale.AutoSize = false;
            this.trackVscale.Location = new Point(103, 40);
            this.trackVscale.Maximum = 20;
            this.trackVscale.Name = "trackVscale";
            this.trackVscale.Size = new Size(141, 23);
            this.trackVscale.TabIndex = 24;
            this.trackVscale.TickFrequency = 10;
            this.trackVscale.TickStyle = TickStyle.None;
            this.trackVscale.Value = 10;
            this.trackVscale.Scroll += new EventHandler(this.trackVscale_Scroll);
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.trackbarPuttSpeed);
            this.groupBox2.Controls.Add(this.chkMoveFlagToPutt);
            this.groupBox2.Controls.Add(this.numericPutHeight);
            this.groupBox2.Controls.Add(this.label8);
            this.groupBox2.Controls.Add(this.cboPuttSpeed);
            this.groupBox2.Controls.Add(this.chkPutt);
            this.groupBox2.Controls.Add(this.chkBalls);
            this.groupBox2.Controls.Add(this.chkLabels);
            this.groupBox2.Controls.Add(this.label4);
            this.groupBox2.ForeColor = Color.White;
            this.groupBox2.Location = new Point(25, 69);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new Size(367, 94);
            this.groupBox2.TabIndex = 39;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Putt";
            // 
            // chkMoveFlagToPutt
            // 
            this.chkMoveFlagToPutt.AutoSize = true;
            this.chkMoveFlagToPutt.FlatStyle = FlatStyle.Flat;
            this.chkMoveFlagToPutt.ForeColor = Color.FromArgb(222, 222, 222);
            this.chkMoveFlagToPutt.Location = new Point(197, 66);
            this.chkMoveFlagToPutt.Name = "chkMoveFlagToPutt";
            this.chkMoveFlagToPutt.Size = new Size(115, 17);
            this.chkMoveFlagToPutt.TabIndex = 31;
            this.chkMoveFlagToPutt.Text = "Fix Flag to Putt End";
            this.chkMoveFlagToPutt.UseVisualStyleBackColor = true;
            this.chkMoveFlagToPutt.CheckedChanged += new EventHandler(this.chkMoveFlagToPutt_CheckedChanged);
            // 
            // numericPutHeight
            // 
            this.numericPutHeight.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.numericPutHeight.DecimalPlaces = 2;
            this.numericPutHeight.Increment = new decimal(new int[] { 1, 0, 0, 131072 });
            this.numericPutHeight.Location = new Point(104, 66);
            this.numericPutHeight.Maximum = new decimal(new int[] { 5, 0, 0, 0 });
            this.numericPutHeight.Minimum = new decimal(new int[] { 1, 0, 0, -2147483648 });
            this.numericPutHeight.Name = "numericPutHeight";
            this.numericPutHeight.Size = new Size(50, 20);
            this.numericPutHeight.TabIndex = 30;
            this.numericPutHeight.Value = new decimal(new int[] { 5, 0, 0, 131072 });
            this.numericPutHeight.ValueChanged += new EventHandler(this.numericPutHeight_ValueChanged);
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.ForeColor = Color.FromArgb(222, 222, 222);
            this.label8.Location = new Point(13, 68);
            this.label8.Name = "label8";
            this.label8.Size = new Size(82, 13);
            this.label8.TabIndex = 29;
            this.label8.Text = "Plot Line Height";
            // 
            // cboPuttSpeed
            // 
            this.cboPuttSpeed.DropDownHeight = 200;
            this.cboPuttSpeed.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cboPuttSpeed.FlatStyle = FlatStyle.Flat;
            this.cboPuttSpeed.FormattingEnabled = true;
            this.cboPuttSpeed.IntegralHeight = false;
            this.cboPuttSpeed.Items.AddRange(new object[] { "1.1", "1.25", "1.5", "1.75", "2", "2.25", "2.5", "2.75", "3" });
            this.cboPuttSpeed.Location = new Point(294, 37);
            this.cboPuttSpeed.Name = "cboPuttSpeed";
            this.cboPuttSpeed.Size = new Size(59, 21);
            this.cboPuttSpeed.TabIndex = 27;
            this.cboPuttSpeed.Visible = false;
            this.cboPuttSpeed.SelectedIndexChanged += new EventHandler(this.cboPuttSpeed_SelectedIndexChanged);
            // 
            // groupBox3
            // 
            this.groupBox3.Controls.Add(this.lnkSaveFlight);
            this.groupBox3.Controls.Add(this.lnkFlythroughSettings);
            this.groupBox3.Controls.Add(this.label3);
            this.groupBox3.Controls.Add(this.numFlightTime);
            this.groupBox3.ForeColor = Color.White;
            this.groupBox3.Location = new Point(26, 169);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new Size(366, 64);
            this.groupBox3.TabIndex = 40;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "Flight";
            // 
            // lnkSaveFlight
            // 
            this.lnkSaveFlight.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.lnkSaveFlight.AutoSize = true;
            this.lnkSaveFlight.LinkColor = Color.FromArgb(222, 222, 222);
            this.lnkSaveFlight.Location = new Point(292, 38);
            this.lnkSaveFlight.Name = "lnkSaveFlight";
            this.lnkSaveFlight.Size = new Size(60, 13);
            this.lnkSaveFlight.TabIndex = 23;
            this.lnkSaveFlight.TabStop = true;
            this.lnkSaveFlight.Text = "Save Flight";
            this.lnkSaveFlight.LinkClicked += new LinkLabelLinkClickedEventHandler(this.lnkSaveFlight_LinkClicked);
            // 
            // groupBox4
            // 
            this.groupBox4.Controls.Add(this.lnkAnnomateBoth);
            this.groupBox4.Controls.Add(this.chkAimPointLine);
            this.groupBox4.Controls.Add(this.trackBarAimPointDist);
            this.groupBox4.Controls.Add(this.chkAimPoint);
            this.groupBox4.ForeColor = Color.White;
            this.groupBox4.Location = new Point(26, 356);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new Size(367, 83);
            this.groupBox4.TabIndex = 41;
            this.groupBox4.TabStop = false;
            this.groupBox4.Text = "Aim Point";
            // 
            // lnkAnnomateBoth
            // 
            this.lnkAnnomateBoth.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.lnkAnnomateBoth.AutoSize = true;
            this.lnkAnnomateBoth.LinkColor = Color.FromArgb(222, 222, 222);
            this.lnkAnnomateBoth.Location = new Point(15, 62);
            this.lnkAnnomateBoth.Name = "lnkAnnomateBoth";
            this.lnkAnnomateBoth.Size = new Size(149, 13);
            this.lnkAnnomateBoth.TabIndex = 29;
            this.lnkAnnomateBoth.TabStop = true;
            this.lnkAnnomateBoth.Text = "Show both Aim Point and Line";
            this.lnkAnnomateBoth.LinkClicked += new LinkLabelLinkClickedEventHandler(this.lnkAnnomateBoth_LinkClicked);
            // 
            // chkAimPointLine
            // 
            this.chkAimPointLine.AutoSize = true;
            this.chkAimPointLine.FlatStyle = FlatStyle.Flat;
            this.chkAimPointLine.ForeColor = Color.FromArgb(222, 222, 222);
            this.chkAimPointLine.Location = new Point(16, 40);
            this.chkAimPointLine.Name = "chkAimPointLine";
            this.chkAimPointLine.Size = new Size(124, 17);
            this.chkAimPointLine.TabIndex = 28;
            this.chkAimPointLine.Text = "Display AimPoint Line";
            this.chkAimPointLine.UseVisualStyleBackColor = true;
            this.chkAimPointLine.CheckedChanged += new EventHandler(this.chkAimPointLine_CheckedChanged);
            // 
            // trackBarAimPointDist
            // 
            this.trackBarAimPointDist.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            this.trackBarAimPointDist.AutoSize = false;
            this.trackBarAimPointDist.Location = new Point(127, 17);
            this.trackBarAimPointDist.Maximum = 100;
            this.trackBarAimPointDist.Name = "trackBarAimPointDist";
            this.trackBarAimPointDist.Size = new Size(141, 23);
            this.trackBarAimPointDist.TabIndex = 27;
            this.trackBarAimPointDist.TickFrequency = 10;
            this.trackBarAimPointDist.TickStyle = TickStyle.None;
            this.trackBarAimPointDist.Value = 50;
            this.trackBarAimPointDist.Scroll += new EventHandler(this.trackBarAimPointDist_Scroll);
            // 
            // chkAimPoint
            // 
            this.chkAimPoint.AutoSize = true;
            this.chkAimPoint.FlatStyle = FlatStyle.Flat;
            this.chkAimPoint.ForeColor = Color.FromArgb(222, 222, 222);
            this.chkAimPoint.Location = new Point(17, 17);
            this.chkAimPoint.Name = "chkAimPoint";
            this.chkAimPoint.Size = new Size(101, 17);
            this.chkAimPoint.TabIndex = 14;
            this.chkAimPoint.Text = "Display AimPoint";
            this.chkAimPoint.UseVisualStyleBackColor = true;
            this.chkAimPoint.CheckedChanged += new EventHandler(this.chkAimPoint_CheckedChanged);
            // 
            // linkClearAll
            // 
            this.linkClearAll.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.linkClearAll.AutoSize = true;
            this.linkClearAll.LinkColor = Color.FromArgb(222, 222, 222);
            this.linkClearAll.Location = new Point(29, 451);
            this.linkClearAll.Name = "linkClearAll";
            this.linkClearAll.Size = new Size(45, 13);
            this.linkClearAll.TabIndex = 42;
            this.linkClearAll.TabStop = true;
            this.linkClearAll.Text = "Clear All";
            this.linkClearAll.LinkClicked += new LinkLabelLinkClickedEventHandler(this.linkClearAll_LinkClicked);
            // 
            // linkClearAllWithProfile
            // 
            this.linkClearAllWithProfile.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.linkClearAllWithProfile.AutoSize = true;
            this.linkClearAllWithProfile.LinkColor = Color.FromArgb(222, 222, 222);
            this.linkClearAllWithProfile.Location = new Point(90, 451);
            this.linkClearAllWithProfile.Name = "linkClearAllWithProfile";
            this.linkClearAllWithProfile.Size = new Size(89, 13);
            this.linkClearAllWithProfile.TabIndex = 43;
            this.linkClearAllWithProfile.TabStop = true;
            this.linkClearAllWithProfile.Text = "Clear All (+Profile)";
            this.linkClearAllWithProfile.LinkClicked += new LinkLabelLinkClickedEventHandler(this.linkClearAllWithProfile_LinkClicked);
            // 
            // trackbarPuttSpeed
            // 
            this.trackbarPuttSpeed.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            this.trackbarPuttSpeed.AutoSize = false;
            this.trackbarPuttSpeed.Location = new Point(187, 37);
            this.trackbarPuttSpeed.Maximum = 50;
            this.trackbarPuttSpeed.Minimum = 10;
            this.trackbarPuttSpeed.Name = "trackbarPuttSpeed";
            this.trackbarPuttSpeed.Size = new Size(125, 23);
            this.trackbarPuttSpeed.TabIndex = 32;
            this.trackbarPuttSpeed.TickFrequency = 10;
            this.trackbarPuttSpeed.TickStyle = TickStyle.None;
            this.trackbarPuttSpeed.Value = 10;
            this.trackbarPuttSpeed.Scroll += new EventHandler(this.trackbarPuttSpeed_Scroll);
            // 
            // lnkFullClearAll
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.BackColor = Color.FromArgb(64, 64, 64);
            this.ClientSize = new Size(410, 475);
            this.Controls.Add(this.linkClearAllWithProfile);
            this.Controls.Add(this.linkClearAll);
            this.Controls.Add(this.groupBox4);
            this.Controls.Add(this.groupBox3);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.lblPuttFolder);
            this.Controls.Add(this.label5);
            this.Controls.Add(this.lnkLoad);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.cboPutt);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.cboHole);
            this.FormBorderStyle = FormBorderStyle.SizableToolWindow;
            this.Name = "lnkFullClearAll";
            this.Text = "Putting";
            this.FormClosing += new FormClosingEventHandler(this.frmPutt_FormClosing);
            this.Load += new EventHandler(this.frmPutt_Load);
            ((ISupportInitialize)this.numFlightTime).EndInit();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            ((ISupportInitialize)this.trackSmoothing).EndInit();
            ((ISupportInitialize)this.trackVscale).EndInit();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            ((ISupportInitialize)this.numericPutHeight).EndInit();
            this.groupBox3.ResumeLayout(false);
            this.groupBox3.PerformLayout();
            this.groupBox4.ResumeLayout(false);
            this.groupBox4.PerformLayout();
            ((ISupportInitialize)this.trackBarAimPointDist).EndInit();
            ((ISupportInitialize)this.trackbarPuttSpeed).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        /// <summary>
        /// One keyframe: dTime is the fraction of the flight, from 0 to 1 in every builder here,
        /// and dPt is the camera position at that time.
        /// </summary>
        private class FlightNode {
            public double dTime;
            public pelritoUtils.dPT3d dPt;

            public FlightNode(double dTime, pelritoUtils.dPT3d dPt) {
                this.dTime = dTime;
                this.dPt = dPt;
            }
        }
    }
}
