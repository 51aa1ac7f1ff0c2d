/*
 * Presents a modal dialog for editing one point's type, response and circuit style. It shows a
 * wiring image for the chosen combination and limits the response choices to the values that
 * combination allows. A caller passes its current values by reference to
 * DisplayPointType_Response, which preselects the combo boxes, shows the dialog and writes back
 * whatever Save captured. Each change of point type or circuit style goes through UpdateImages,
 * which refills the response list, swaps the images and, through UpdatePointResponse, picks a
 * default response. The help buttons open topics from a help file whose folder is read from the
 * registry.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Microsoft.Win32;
using BRATEZA.GlobalSettings;

namespace Net_CustomUI
{
    public partial class frmPointType_Response : Form
    {
        #region Constants

        //Declare constants
        public const long SUCCESS = 0;
        /// <summary>
        /// Result codes returned by DisplayPointType_Response: SUCCESS after Save, ERROR after
        /// Cancel.
        /// </summary>
        public const long ERROR = 1;

        /// <summary>
        /// Registry path under HKEY_LOCAL_MACHINE whose Help value gives the folder that holds the
        /// help file.
        /// </summary>
        const string APP_NAME = @"SOFTWARE\Ixdalin\RPS\Setup";
        #endregion

        #region private variables

        /// <summary>
        /// Values exchanged with the caller. They are seeded from the ref arguments, overwritten
        /// only by btnSave_Click and copied back after the dialog closes. m_PointResponse is the
        /// numeric response, e.g. 10 for the list entry "A".
        /// </summary>
        int m_PointType;
        int m_PointResponse;
        int m_CircuitStyle;
        /// <summary>
        /// Maps display names to point type codes for the point type combo. The Single EOL set
        /// holds eleven types; the Dual set holds only the six that IntializeValues adds for Dual
        /// EOL.
        /// </summary>
        private Dictionary<String, Int32> PointTypesSource_Single = new Dictionary<String, Int32>();
        private Dictionary<String, Int32> PointTypesSource_Dual = new Dictionary<String, Int32>();
        /// <summary>
        /// Help file name supplied by the caller; the help button handlers join it to the help
        /// folder read from the registry.
        /// </summary>
        string helpFileName = string.Empty;

        #endregion private variables

        #region public variables
        //To store the images
        public Image PointResponseImage, CircuitImage;

        // used to load images
        public Image img24Hours_SingleEOL, imgPartOnDelay_SingleEOL, imgKeyswitchmaintained_SingleEOL, imgKeyswitchmomentary_SingleEOL, imgOpenClosePoint_SingleEOL, imgCustomFunction_SingleEOL, 
            img24Hours_DualEOL, imgPartOnDelay_DualEOL, imgCircuitStyle_SingleEOL, imgCircuitStyle_DualEOL;
        // To store the Allowed Point Response values for each Point Type at different circuit styles
        public string[] Allowedvalues_24Hours_SingleEOL, Allowedvalues_PartOnInteriror_SingleEOL, Allowedvalues_KeyswitchMaintained,
            Allowedvalues_KeyswitchMomentary, Allowedvalues_OpenClosePoint, Allowedvalues_CustomFunction,
            Allowedvalues_24Hours_DualEOL, Allowedvalues_PartOnInteriror_DualEOL;
        public bool ImagesLoaded;
        /// <summary>
        /// Context IDs for the three help buttons, supplied by the caller. helpContextID holds
        /// whichever one the last clicked button used.
        /// </summary>
        int helpContextID;
        int helpContextID_PointType;
        int helpContextID_PointResponse;
        int helpContextID_CircuitStyle;
        #endregion public variables

        #region private methods

        /// <summary>
        /// Outcome for DisplayPointType_Response, set to SUCCESS or ERROR by the Save and Cancel
        /// handlers.
        /// </summary>
        long m_lResult;


        #endregion private methods

        #region public method
        /// <summary>
        /// Initialze values for each Point type, circuit style, point response
        /// </summary>
        /// 
        public frmPointType_Response()
        {
            InitializeComponent();

            // Must run after InitializeComponent, because it binds data to the combo boxes that
            // the designer code creates.
            IntializeValues();
        }

        public void DrawLinePoint(PaintEventArgs e)
        {
        }

        /// <summary>
        /// Paint handler wired up in the designer; it only forwards to DrawLinePoint.
        /// </summary>
        private void draweve(object sender, PaintEventArgs e)
        {
            DrawLinePoint(e);
        }
        /// <summary>
        /// Loads the ten wiring images from the resources folder, builds the allowed response lists
        /// and point type maps, and binds both combo boxes. Image.FromFile throws if an image file
        /// is missing, so the form cannot be constructed unless every file is present.
        /// </summary>
        public void IntializeValues()
        {
            // load the images from file
            string strImagePath = CGlobalSettings.GetFolderValue(FolderType.Resources) + "\\BRATEZA\\Resources\\";

            img24Hours_SingleEOL = Image.FromFile(strImagePath + @"\24hr_SingleEOL.png");
            imgPartOnDelay_SingleEOL = Image.FromFile(strImagePath + @"\Controlled_SingleEOL.png");
            imgKeyswitchmaintained_SingleEOL = Image.FromFile(strImagePath + @"\Keyswitch_Maintained_SingleEOL.png");
            imgKeyswitchmomentary_SingleEOL = Image.FromFile(strImagePath + @"\Keyswitch_Momentary_SingleEOL.png");
            imgOpenClosePoint_SingleEOL = Image.FromFile(strImagePath + @"\OpenClose_Point_SingleEOL.png");
            imgCustomFunction_SingleEOL = Image.FromFile(strImagePath + @"\Custom_Function_SingleEOL.png");

            img24Hours_DualEOL = Image.FromFile(strImagePath + @"\24hr_DualEOL.png");
            imgPartOnDelay_DualEOL = Image.FromFile(strImagePath + @"\Controlled_DualEOL.png");

            imgCircuitStyle_SingleEOL = Image.FromFile(strImagePath + @"\CircuitStyle_SingleEOL.png");
            imgCircuitStyle_DualEOL = Image.FromFile(strImagePath + @"\CircuitStyle_DualEOL.png");

            //For 24Hours single EOL the below allowed values are valid
            Allowedvalues_24Hours_SingleEOL = new string[]{  "0", "1", "2", "3", "4", 
                                   "5", "6", "7", "8", "9", "A", "B", "C"};
            //For Part on, INterior, Interior Follower at single EOL the below allowed values are valid
            Allowedvalues_PartOnInteriror_SingleEOL = new string[]{"0", "1", "2", "3", "4", 
                                   "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"};

            // Response entries are uppercase hex digits stored as strings. btnSave_Click parses
            // the selected one as base 16, and DisplayPointType_Response formats the stored value
            // with "X" so that it matches an entry, e.g. 11 shows as "B".
            Allowedvalues_KeyswitchMaintained = new string[]{"1", "2"};

            Allowedvalues_KeyswitchMomentary = new string[] { "1" };

            Allowedvalues_OpenClosePoint = new string[] { "1" };

            Allowedvalues_CustomFunction = new string[] { "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F" };

            //For DualEOL
            Allowedvalues_24Hours_DualEOL = new string[] { "0", "1", "2", "3" };
            Allowedvalues_PartOnInteriror_DualEOL = new string[] { "0", "1", "2", "3", "4", "5", "6", "7" };

            // Local map for the circuit style combo: code 0 is Single EOL and 1 is Dual EOL.
            // Elsewhere only 0x00 is tested, for Single EOL, and any other value is treated as
            // Dual.
            Dictionary<string, int> CircuitStyle = new Dictionary<String, Int32>();
            // Adding to PointTypes to control combo box
            PointTypesSource_Single.Add("24 Hour", 0x00);
            PointTypesSource_Single.Add("Part On", 0x01);
            PointTypesSource_Single.Add("Interior", 0x02);
            PointTypesSource_Single.Add("Interior Follower", 0x03);
            PointTypesSource_Single.Add("Keyswitch Maintained", 0x04);
            PointTypesSource_Single.Add("Keyswitch Momentary", 0x05);
            PointTypesSource_Single.Add("Open/Close Point", 0x06);
            PointTypesSource_Single.Add("Fire Point", 0x0A);
            PointTypesSource_Single.Add("AUX AC Supervision", 0x0B);
            PointTypesSource_Single.Add("Gas Point", 0x0C);
            PointTypesSource_Single.Add("Custom Function", 0x0D);

            // Dual EOL offers only the types whose UpdateImages branch has a Dual EOL image and
            // response list. The keyswitch, open/close, AC supervision and custom function types
            // are forced to Single EOL there.
            PointTypesSource_Dual.Add("24 Hour", 0x00);
            PointTypesSource_Dual.Add("Part On", 0x01);
            PointTypesSource_Dual.Add("Interior", 0x02);
            PointTypesSource_Dual.Add("Interior Follower", 0x03);
            PointTypesSource_Dual.Add("Fire Point", 0x0A);
            PointTypesSource_Dual.Add("Gas Point", 0x0C);

            CircuitStyle.Add("Single EOL", 0x00);
            CircuitStyle.Add("Dual EOL", 0x01);

            // Setting DataSource can raise SelectedIndexChanged. At this point the circuit style
            // combo has no items yet, so cmbPointType_SelectedIndexChanged skips UpdateImages
            // through its null check.
            this.cmbPointType.DataSource = new BindingSource(PointTypesSource_Single, null);
            cmbPointType.DisplayMember = "Key";
            cmbPointType.ValueMember = "Value";

            // Binding the circuit style list selects Single EOL. When this raises
            // SelectedIndexChanged, its handler builds the initial response list and images.
            this.cmbCircuitStyle.DataSource = new BindingSource(CircuitStyle, null);
            cmbCircuitStyle.DisplayMember = "Key";
            cmbCircuitStyle.ValueMember = "Value";

            toolTiphelp.SetToolTip(btnHelp_CircuitStyle, "Help");
            toolTiphelp.SetToolTip(btnHelp_PointType, "Help");
            toolTiphelp.SetToolTip(btnHelpPointResponse, "Help");
        }


        #endregion

        #region forms events
        /// <summary>
        /// Reset point response combo box
        /// Reset combo box
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cmbPointType_SelectedIndexChanged(object sender, EventArgs e)
        {
            // UpdateImages only appends with AddRange, so clearing first stops a second set of
            // responses from piling onto the old list.
            cmbPointResponse.Items.Clear();

            // Either combo can be empty while its data source is being bound or swapped, and
            // casting a null SelectedItem to KeyValuePair would throw.
            if (cmbPointType.SelectedItem != null && cmbCircuitStyle.SelectedItem != null)
            {
                KeyValuePair<string, int> temp = (KeyValuePair<string, int>)cmbPointType.SelectedItem;
                int PointTypeVal = temp.Value;
                int CircuitStyleVal = ((KeyValuePair<string, int>)cmbCircuitStyle.SelectedItem).Value;
                UpdateImages(PointTypeVal, CircuitStyleVal);
            }
        }

        /// <summary>
        /// Switches the point type list between the Single and Dual EOL sets and shows the Dual EOL
        /// notes only for Dual. It then reselects the earlier type and rebuilds the responses and
        /// images.
        /// </summary>
        private void cmbCircuitStyle_SelectedIndexChanged(object sender, EventArgs e)
        {

            // The current type is read before the data source swap so that it can be reselected
            // afterwards.
            KeyValuePair<string, int> tempPointType = (KeyValuePair<string, int>)cmbPointType.SelectedItem;
            int PointTypeVal = tempPointType.Value;

            KeyValuePair<string, int> tempCircuitStyle = (KeyValuePair<string, int>)cmbCircuitStyle.SelectedItem;
            if (tempCircuitStyle.Value == 0x00)
            {
                // Replacing DataSource reselects the first entry and can fire
                // cmbPointType_SelectedIndexChanged. The response list may therefore already be
                // rebuilt once before the code below runs.
                cmbPointType.DataSource = new BindingSource(PointTypesSource_Single, null);
                lblNote1.Visible = false;
                lblNote2.Visible = false;
                this.ClientSize = new System.Drawing.Size(775, 530);
            }
            else
            {
                cmbPointType.DataSource = new BindingSource(PointTypesSource_Dual, null);
                lblNote1.Visible = true;
                lblNote2.Visible = true;
                this.ClientSize = new System.Drawing.Size(775, 530);
            }
            // Restores the previous type when the new set contains it. For example, Fire Point
            // (code 0x0A) stays selected when moving to Dual EOL, because both maps contain it.
            cmbPointType.SelectedValue = PointTypeVal;

            // Cleared again so that the final rebuild below starts from an empty list, whatever
            // the earlier events added.
            cmbPointResponse.Items.Clear();
            if (cmbPointType.SelectedItem != null && cmbCircuitStyle.SelectedItem != null)
            {
                PointTypeVal = ((KeyValuePair<string, int>)cmbPointType.SelectedItem).Value;
                int CircuitStyleVal = ((KeyValuePair<string, int>)cmbCircuitStyle.SelectedItem).Value;
                UpdateImages(PointTypeVal, CircuitStyleVal);
            }
        }

        /// <summary>
        /// Chooses the wiring image, the circuit image and the allowed responses for a type code
        /// and circuit style (0 = Single EOL). It then selects a default response and resizes the
        /// picture boxes to the chosen images. It appends to cmbPointResponse, so callers clear the
        /// list first.
        /// </summary>
        public void UpdateImages(int PointTypeValue, int CircuitStyleValue)
        {
            try
            {
                // Show the Respective image based on the point type
                switch (PointTypeValue)
                {
                    case (int)PointType.Hour24:
                        if (CircuitStyleValue == 0x00)
                        {
                            PointResponseImage = img24Hours_SingleEOL;
                            CircuitImage = imgCircuitStyle_SingleEOL;
                            cmbPointResponse.Items.AddRange(Allowedvalues_24Hours_SingleEOL);
                        }
                        else
                        {
                            PointResponseImage = img24Hours_DualEOL;
                            CircuitImage = imgCircuitStyle_DualEOL;
                            cmbPointResponse.Items.AddRange(Allowedvalues_24Hours_DualEOL);
                        }
                        cmbCircuitStyle.Enabled = true;

                        break;
                    case (int)PointType.PartOn:
                    case (int)PointType.Interior:
                    case (int)PointType.InteriorFollower:
                        if (CircuitStyleValue == 0x00)
                        {
                            PointResponseImage = imgPartOnDelay_SingleEOL;
                            CircuitImage = imgCircuitStyle_SingleEOL;
                            cmbPointResponse.Items.AddRange(Allowedvalues_PartOnInteriror_SingleEOL);
                        }
                        else
                        {
                            PointResponseImage = imgPartOnDelay_DualEOL;
                            CircuitImage = imgCircuitStyle_DualEOL;
                            cmbPointResponse.Items.AddRange(Allowedvalues_PartOnInteriror_DualEOL);
                        }
                        cmbCircuitStyle.Enabled = true;

                        break;
                    case (int)PointType.keyswitchMaintained:
                        PointResponseImage = imgKeyswitchmaintained_SingleEOL;
                        CircuitImage = imgCircuitStyle_SingleEOL;
                        cmbPointResponse.Items.AddRange(Allowedvalues_KeyswitchMaintained);
                        // Setting index 0 selects Single EOL, and disabling the combo stops the
                        // user from choosing Dual EOL for a type that has only a Single EOL
                        // wiring.
                        cmbCircuitStyle.SelectedIndex = 0x00;
                        cmbCircuitStyle.Enabled = false;

                        break;
                    case (int)PointType.keyswitchMomentary:
                        PointResponseImage = imgKeyswitchmomentary_SingleEOL;
                        CircuitImage = imgCircuitStyle_SingleEOL;
                        cmbPointResponse.Items.AddRange(Allowedvalues_KeyswitchMomentary);
                        cmbCircuitStyle.SelectedIndex = 0x00;
                        cmbCircuitStyle.Enabled = false;

                        break;
                    case (int)PointType.OpenClosePoint:
                        PointResponseImage = imgOpenClosePoint_SingleEOL;
                        CircuitImage = imgCircuitStyle_SingleEOL;
                        cmbPointResponse.Items.AddRange(Allowedvalues_OpenClosePoint);
                        cmbCircuitStyle.SelectedIndex = 0x00;
                        cmbCircuitStyle.Enabled = false;
                        break;
                    // Fire and gas points reuse the 24 hour images and response lists for both
                    // circuit styles.
                    case (int)PointType.FirePoint:
                    case (int)PointType.GasPoint:
                        if (CircuitStyleValue == 0x00)
                        {
                            PointResponseImage = img24Hours_SingleEOL;
                            CircuitImage = imgCircuitStyle_SingleEOL;
                            cmbPointResponse.Items.AddRange(Allowedvalues_24Hours_SingleEOL);
                        }
                        else
                        {
                            PointResponseImage = img24Hours_DualEOL;
                            CircuitImage = imgCircuitStyle_DualEOL;
                            cmbPointResponse.Items.AddRange(Allowedvalues_24Hours_DualEOL);
                        }
                        cmbCircuitStyle.Enabled = true;
                        break;
                    // AC supervision uses the 24 hour Single EOL image and responses but, unlike
                    // 24 hour, is locked to Single EOL.
                    case (int)PointType.AccessoryACSupervision:
                        PointResponseImage = img24Hours_SingleEOL;
                        CircuitImage = imgCircuitStyle_SingleEOL;
                        cmbPointResponse.Items.AddRange(Allowedvalues_24Hours_SingleEOL);
                        cmbCircuitStyle.SelectedIndex = 0x00;
                        cmbCircuitStyle.Enabled = false;
                        break;
                    case (int)PointType.CustomFunction:
                        PointResponseImage = imgCustomFunction_SingleEOL;
                        CircuitImage = imgCircuitStyle_SingleEOL;
                        cmbPointResponse.Items.AddRange(Allowedvalues_CustomFunction);
                        cmbCircuitStyle.SelectedIndex = 0x00;
                        cmbCircuitStyle.Enabled = false;
                        break;
                    // An unknown code leaves the response list empty and the previous images in
                    // place. UpdatePointResponse then selects nothing, because it has no matching
                    // case.
                    default:
                        MessageBox.Show("Image is not available");
                        break;
                }
                // Must follow the AddRange calls above, because UpdatePointResponse selects by
                // position in the list just filled.
                UpdatePointResponse(PointTypeValue, CircuitStyleValue);
                // Re-enables Save after any change of type or style, undoing the disable in
                // DisplayPointType_Response.
                btnSave.Enabled = true;

                if (PointResponseImage != null)
                {
                    pbPointResponse.Image = PointResponseImage;
                    pbPointResponse.Height = PointResponseImage.Height;
                    pbPointResponse.Width = PointResponseImage.Width;
                }
                if (CircuitImage != null)
                {
                    pbCircuitStyle.Image = CircuitImage;
                    pbCircuitStyle.Height = CircuitImage.Height;
                    pbCircuitStyle.Width = CircuitImage.Width;
                }
            }
            catch
            {
                // Any exception thrown above, including from SelectedIndex or the picture boxes,
                // is shown as this message and not rethrown, which can leave the form partly
                // updated.
                MessageBox.Show("Unable to load the image");
            }

        }

        /// <summary>
        /// Picks the default response by list position, not by value, so each index must exist in
        /// the list UpdateImages just loaded. Example: Interior Follower on Single EOL selects
        /// index 8, the entry "8" in the 0 to F list; on Dual EOL, index 1 picks "1" from the 0 to
        /// 7 list.
        /// </summary>
        public void UpdatePointResponse(int index, int CircuitStyleVal)
        {
            // To select the default point response 
            switch (index)
            {
                case (int)PointType.Hour24:
                    cmbPointResponse.SelectedIndex = 0; // To select Potins Response-0x00
                    break;

                case (int)PointType.FirePoint:
                case (int)PointType.GasPoint:
                    if (CircuitStyleVal == 0x00)
                    {
                        // On Single EOL, index 1 is the entry "1" in the 24 hour list; Dual EOL
                        // uses the first entry, "0".
                        cmbPointResponse.SelectedIndex = 1; // To select Potins Response-0x01
                    }
                    else
                    {
                        cmbPointResponse.SelectedIndex = 0; // To select Potins Response-0x00
                    }
                    break;

                case (int)PointType.PartOn:
                case (int)PointType.Interior:
                    if (CircuitStyleVal == 0x00)
                    {
                        cmbPointResponse.SelectedIndex = 2; // To select Potins Response-0x02
                    }
                    else
                    {
                        cmbPointResponse.SelectedIndex = 0; // To select Potins Response-0x00
                    }
                    break;

                case (int)PointType.InteriorFollower:
                    if (CircuitStyleVal == 0x00)
                    {
                        cmbPointResponse.SelectedIndex = 8; // To select Potins Response-0x08
                    }
                    else
                    {
                        cmbPointResponse.SelectedIndex = 1; // To select Potins Response-0x01
                    }
                    break;

                case (int)PointType.keyswitchMaintained:
                case (int)PointType.keyswitchMomentary:
                case (int)PointType.OpenClosePoint:
                case (int)PointType.AccessoryACSupervision:
                    cmbPointResponse.SelectedIndex = 0; // To select Potins Response-0x00
                    break;

                case (int)PointType.CustomFunction:
                    // Index 7 is the entry "7" in the sixteen-entry Custom Function list.
                    cmbPointResponse.SelectedIndex = 7; // To select Potins Response-0x07
                    break;
            }
        }

        /// <summary>
        /// Displays a point type associated with point index
        /// </summary>
        /// <param name="PointType"></param>
        /// <param name="PointResponse"></param>
        /// <returns></returns>
        public long DisplayPointType_Response(ref int PointType, ref int PointResponse, ref int CircuitStyle,
            ref string PointIndexText, ref string helpFile, ref int helpContextID_PointTypeID,
            ref int helpContextID_CircuitStyleID, ref int helpContextID_PointResponseID)
        {
            // Stored first so that closing with Cancel returns the caller's original values
            // unchanged through the ref parameters.
            m_PointType = PointType;
            m_PointResponse = PointResponse;
            m_CircuitStyle = CircuitStyle;

            // The type is selected before the circuit style. The circuit style handler then
            // reselects the type within the matching set and rebuilds the response list and its
            // default.
            cmbPointType.SelectedValue = PointType;
            cmbCircuitStyle.SelectedValue = CircuitStyle;
            // Formats the stored response as uppercase hex to match a list entry, e.g. 13 becomes
            // "D". On a DropDownList combo, setting Text selects the matching entry, overriding
            // the default picked by UpdatePointResponse.
            string PointDisplay = PointResponse.ToString("X");
            cmbPointResponse.Text = PointDisplay;
            lblPointIndexText.Text = PointIndexText;

            helpFileName = helpFile;
            helpContextID_PointResponse = helpContextID_PointResponseID;
            helpContextID_CircuitStyle = helpContextID_CircuitStyleID;
            helpContextID_PointType = helpContextID_PointTypeID;
            // Save starts disabled; a later selection event re-enables it.
            btnSave.Enabled = false;
            // Blocks until the form closes. The m_ fields then hold either the Save results or the
            // original values.
            this.ShowDialog();

            PointType = m_PointType;
            PointResponse = m_PointResponse;
            CircuitStyle = m_CircuitStyle;

            return m_lResult;
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            KeyValuePair<string, int> temp = (KeyValuePair<string, int>)cmbPointType.SelectedItem;
            string PointName = temp.Key.ToString();

            // Values come from the bound KeyValuePair items. The response entry is parsed as hex,
            // so "A" gives 10 and "F" gives 15.
            m_PointType = ((KeyValuePair<string, int>)cmbPointType.SelectedItem).Value;
            m_CircuitStyle = ((KeyValuePair<string, int>)cmbCircuitStyle.SelectedItem).Value;
            m_PointResponse = Convert.ToInt32(cmbPointResponse.SelectedItem.ToString(), 16);
            m_lResult = SUCCESS;
            Close();
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            // The Cancel button is also the form's CancelButton, so pressing Esc runs this handler
            // too.
            m_lResult = ERROR;
            Close();
        }


        /// <summary>
        /// Disposes the current images and both picture boxes, so a closed instance cannot be shown
        /// again. The disposed images are the same objects as the img fields they were picked from.
        /// </summary>
        private void frmPointType_Response_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
        {
            //Object dispose to release the unused memory
            PointResponseImage.Dispose();
            CircuitImage.Dispose();
            pbCircuitStyle.Dispose();
            pbPointResponse.Dispose();

        }

        private void cmbPointResponse_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Any response selection enables Save, including the default set by
            // UpdatePointResponse.
            btnSave.Enabled = true;
        }
        /// <summary>
        /// Reads the Help folder from the registry key at APP_NAME, opened read-only, and opens the
        /// topic named after the point type context ID in the caller's help file, e.g. ID 250 opens
        /// "250.html".
        /// </summary>
        private void btnHelp_PointType_Click(object sender, EventArgs e)
        {
            helpContextID = helpContextID_PointType;

            //Get the location of help and product information installer from the registry
            RegistryKey myKey = Registry.LocalMachine.OpenSubKey(APP_NAME, false);
            String HelpLocation = myKey.GetValue(@"Help").ToString();

            Help.ShowHelp(this, HelpLocation + @"//" + helpFileName, HelpNavigator.Topic, helpContextID.ToString() + ".html");
        }
        private void btnPointResponse_Click(object sender, EventArgs e)
        {
            // Same lookup as btnHelp_PointType_Click, using the point response context ID.
            helpContextID = helpContextID_PointResponse;
            //Get the location of help and product information installer from the registry
            RegistryKey myKey = Registry.LocalMachine.OpenSubKey(APP_NAME, false);
            String HelpLocation = myKey.GetValue(@"Help").ToString();

            Help.ShowHelp(this, HelpLocation + @"//" + helpFileName, HelpNavigator.Topic, helpContextID.ToString() + ".html");
        }
        private void btnHelp_CircuitStyle_Click(object sender, EventArgs e)
        {
            // Same lookup as btnHelp_PointType_Click, using the circuit style context ID.
            helpContextID = helpContextID_CircuitStyle;
            RegistryKey myKey = Registry.LocalMachine.OpenSubKey(APP_NAME, false);
            String HelpLocation = myKey.GetValue(@"Help").ToString();

            Help.ShowHelp(this, HelpLocation + @"//" + helpFileName, HelpNavigator.Topic, helpContextID.ToString() + ".html");
        }
        #endregion
    }
}
