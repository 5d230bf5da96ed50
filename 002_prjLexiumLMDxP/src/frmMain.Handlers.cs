/*
 * Event handlers for the main form that keep its parameter controls, their b twin copies and the
 * shared values in modAccuStep in step. Each value handler writes the chosen value to a pending
 * ...new field in modAccuStep. It colours the text blue while that value differs from the current
 * value last loaded from the motor, and black when they match. The twin handlers read the value
 * from sender by late binding and copy it into both the base and the b control. Setting a
 * NumericUpDown to the value it already holds raises no event, so the mirroring stops after one
 * extra call. The heartbeat timer and the Recall button share modAccuStep.blnInInterrupt and
 * cmdRecall.Enabled, so a heartbeat pulse and a recall do not run over each other.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace prjLexiumLMDxP {
    /// <summary>
    /// Main MDrive control form.
    /// </summary>
    public partial class frmMain :
        System.Windows.Forms.Form


    {
        private void mnuAbout_Click(object sender, System.EventArgs e)
        {
            // Uses the shared About instance from My.MyProject.Forms, which is made again if it
            // was disposed; passing this makes the main form its owner, so CenterParent places it
            // over this form.
            My.MyProject.Forms.frmAbout.ShowDialog(this);
        }

        /// <summary>
        /// The branch follows which mode radio is checked now, not which one raised the event; if
        /// neither is checked nothing changes.
        /// </summary>
        private void radBasicMode_CheckedChanged(System.Object sender, System.EventArgs e)
        {
            bool blnAdvanced;

            if (radBasicMode.Checked)
            {
                // Let's set this part of the view to basic mode
                blnAdvanced = false;
                // SetViewFrames takes its flag by reference, so a local is passed; basic mode then
                // locks the application name, the selector and its load button.
                SetViewFrames(ref blnAdvanced);
                txtApp.Enabled = false;
                nupdnApp.Enabled = false;
                cmdLoadAp.Enabled = false;
            }
            else if (radAdvancedMode.Checked)
            {
                //Let's set this part of the view to advanced mode
                blnAdvanced = true;
                // Advanced mode unlocks the application name, the selector and its load button.
                SetViewFrames(ref blnAdvanced);
                txtApp.Enabled = true;
                nupdnApp.Enabled = true;
                cmdLoadAp.Enabled = true;
            }
        }

        private void zzzlblDebug_Click(object sender, System.EventArgs e)
        {
            // Shows the current iApplicationIndex as text on lblDebug.
            lblDebug.Text = modAccuStep.iApplicationIndex.ToString();
        }


        private void nupdnApp_ValueChanged(object sender, System.EventArgs e)
        {
            // Without an encoder, application 3 is skipped. If the box still shows entry 2 the
            // user was stepping up, so the value jumps to 4; otherwise it drops to 2. Setting
            // Value here raises this handler again for the new number, and the outer call then
            // reads that same value, so both calls end with the same result.
            try
            {
                // Update selected app based on up/down arrows
                fraAppSelect.ForeColor = Color.Blue;
                // Force check for application selections that are based on application number
                if (modAccuStep.blnHasENC == false & nupdnApp.Value == 3M)
                {
                    // variable block updates are being set to application mode 2.
                    // Prohibit them from selecting application mode 3 (autostep)
                    if (Operators.CompareString(txtApp.Text, modAccuStep.strAPPary[2], false) == 0)
                        nupdnApp.Value = 4M;
                    else
                        nupdnApp.Value = 2M;
                }

                // strAPPary is indexed directly by the selector value, so the selector's range has
                // to stay inside the array bounds.
                txtApp.Text = modAccuStep.strAPPary[Convert.ToInt32(nupdnApp.Value)];
                modAccuStep.iApplicationIndex = Convert.ToInt32(nupdnApp.Value);
                // The view is refreshed for the chosen application before the pending model number
                // iMMnew is stored.
                SetPARAview((Int16)modAccuStep.iApplicationIndex, 1);
                modAccuStep.iMMnew = (Int16)modAccuStep.iApplicationIndex;
                // Black only when the chosen number equals iMM, which Recall_ReadXML sets from the
                // model read from the motor; otherwise the blue set above stays to mark an unsaved
                // choice.
                if (modAccuStep.iMMnew == modAccuStep.iMM) fraAppSelect.ForeColor = Color.Black;
                txtApp.ForeColor = fraAppSelect.ForeColor; // sync, passband LED will be set the same way
            }
            catch (Exception ex)
            {
                // Any failure, such as an index outside strAPPary, is shown in full, and the
                // selector keeps whatever value it had reached.
                Interaction.MsgBox(ex.ToString(), MsgBoxStyle.OkOnly, null);

            }
        }

        /// <summary>
        /// Clicking the port status label toggles the connection: an open port is closed and the
        /// status strip is reset, and a closed port goes to SetCommSettings instead.
        /// </summary>
        private void tsslblComStat_Click(System.Object sender, System.EventArgs e)
        {
            try
            {
                if (SerialPort1.IsOpen)
                {
                    SerialPort1.Close();
                    tsslblComStat.Text = "Closed";
                    tsslblPic.Image = imgPortClosed;
                    modAccuStep.strMDriveStat = "Disconnected";
                    tsslMDriveStat.Text = " MDrive status: " + modAccuStep.strMDriveStat;
                    // The heartbeat LED is blanked only while heartbeat is enabled; when it is
                    // off, mnuHartBeatEnb_Click has already removed the image.
                    if (mnuHartBeatEnb.Checked)
                        tsslHartBeatInd.Image = imgBlankLED;
                    // Returns so that closing the port does not fall through to SetCommSettings.
                    return;
                }
                SetCommSettings();
            }
            catch (Exception ex)
            {
                // Errors from closing or from SetCommSettings are shown as full exception text and
                // leave the status strip as it was.
                Interaction.MsgBox(ex.ToString(), MsgBoxStyle.OkOnly, null);
            }
        }

        private void cmdRecall_Click(System.Object sender, System.EventArgs e)
        {
            // Read all values currently saved for all variables from the motor and store to the
            // display controls. No motor writes are done during this process.

            double lngWaitTime;

            // The connection state is taken from the status label text, which tsslblComStat_Click
            // sets to "Closed" when it closes the port.
            if (string.Compare(tsslblComStat.Text, "Closed", false) == 0)
            {
                Interaction.MsgBox("Com port is disconnected. Select and connect port at the bottom of the form.", MsgBoxStyle.Critical, "Communication Error");
                cmdRecall.Enabled = true;
                return;
            }

            // cmdRecall.Enabled also serves as the recall-idle flag: tmrHeartBeat_Tick does
            // nothing while it is false, so disabling it keeps new heartbeat pulses out until the
            // recall ends.
            this.UseWaitCursor = true;
            // Delay until any interrupt timer event is complete (ReadMotor)
            lngWaitTime = DateAndTime.Timer;
            cmdRecall.Enabled = false;
            cmdSet.Enabled = false;
            cmdSC0.Enabled = false;
            cmdSC1.Enabled = false;
            fraAppSelect.Enabled = false;
            cmdERreset.Enabled = false;
            cmdSL.Enabled = false;
            cmdFDb.Enabled = false;
            cmdSL.Enabled = false;
            cmdFindCom.Enabled = false;
            cmdRestore.Enabled = false;

            // Waits for a heartbeat pulse that is already running (tmrHeartBeat_Tick sets
            // blnInInterrupt). DoEvents keeps the form responsive and lets that pulse finish.
            // After 2.5 seconds by DateAndTime.Timer, a count of seconds since midnight, it
            // reports a timeout and goes on with the recall anyway.
            while (modAccuStep.blnInInterrupt)
            {
                System.Windows.Forms.Application.DoEvents();
                if ((DateAndTime.Timer - lngWaitTime) > 2.5)
                {
                    tsslMDriveStat.Text = " MDrive status:  Time out error*";
                    break;
                }
            }

            // The sender's name is read by late binding, so any control can start a recall. The
            // scan box is unchecked when it is on and the sender is some other control. If the
            // name cannot be read, the catch below unchecks it as well.
            try
            {
                // Turn off pscan unless it started this recall
                bool gotValue = Conversions.ToBoolean(Operators.AndObject(chkPScan.Checked, Operators.CompareObjectNotEqual(NewLateBinding.LateGet(sender, null, "name", new object[] { }, null, null, null), chkPScan.Name, false)));
                if (gotValue) chkPScan.Checked = false;
            }
            catch (Exception)
            {
                chkPScan.Checked = false;
            }

            // Recall does the motor reads; every button listed above stays disabled until it
            // returns.
            Recall();

            // Re-enabling cmdRecall also lets tmrHeartBeat_Tick run again.
            cmdRecall.Enabled = true;
            cmdSet.Enabled = true;
            cmdSC0.Enabled = true;
            fraAppSelect.Enabled = true;
            cmdERreset.Enabled = true;
            cmdSC1.Enabled = true;
            cmdSL.Enabled = true;
            cmdFDb.Enabled = true;
            cmdSL.Enabled = true;
            cmdFindCom.Enabled = true;
            cmdRestore.Enabled = true;
            cmdRecall.Focus();
            this.UseWaitCursor = false;
        }

        /// <summary>
        /// Heartbeat tick. It does nothing while a recall is running (cmdRecall disabled) or while
        /// the serial timeout timer tDelay is running, so a pulse does not overlap those uses of
        /// the port.
        /// </summary>
        private void tmrHeartBeat_Tick(System.Object sender, System.EventArgs e)
        {
            if (!cmdRecall.Enabled || tDelay.Enabled)
                return;

            // blnInInterrupt makes cmdRecall_Click wait; it is cleared at the end of this tick.
            modAccuStep.blnInInterrupt = true;
            // The timer is stopped while the pulse runs so no further tick starts during it. It is
            // restarted only after a pulse has been sent.
            tmrHeartBeat.Enabled = false;

            if (modAccuStep.blnHeartBeat && SerialPort1.IsOpen)
            {
                HeartBeatPulse();
                tmrHeartBeat.Enabled = true;
            }
            else
            {
                // When heartbeat is off or the port is closed, the timer is stopped and disposed.
                // The status then reads Disconnected if heartbeat was wanted, or N/A if it was
                // turned off.
                tmrHeartBeat.Enabled = false;
                tmrHeartBeat.Dispose();
                if (modAccuStep.blnHeartBeat)
                    modAccuStep.strMDriveStat = "Disconnected";
                else
                    modAccuStep.strMDriveStat = "N/A";
            }
            // The status line is refreshed on every tick that gets past the guard at the top.
            tsslMDriveStat.Text = " MDrive status: " + modAccuStep.strMDriveStat;
            modAccuStep.blnInInterrupt = false;
        }

        /// <summary>
        /// Toggles heartbeat from the menu. Turning it on asks for confirmation and starts
        /// tmrHeartBeat; turning it off removes the LED image and unchecks chkPScan. blnHeartBeat,
        /// which the tick reads, is copied from the menu check at the end.
        /// </summary>
        private void mnuHartBeatEnb_Click(System.Object sender, System.EventArgs e)
        {
            if (!mnuHartBeatEnb.Checked)
            {
                modAccuStep.intPress = (Int16)Interaction.MsgBox("Unit must be powered before starting heartbeat." + "\r\n" + " Click 'OK' to continue or 'Cancel' to abort.", MsgBoxStyle.OkCancel | MsgBoxStyle.Critical, "Caution");
                // MsgBox returns 2 for Cancel, which leaves heartbeat off and the menu unchecked.
                if (modAccuStep.intPress == 2) return;

                mnuHartBeatEnb.Checked = true;
                tmrHeartBeat.Enabled = true;
                tsslHartBeatInd.Image = imgBlankLED;
            }
            else
            {
                mnuHartBeatEnb.Checked = false;
                tsslHartBeatInd.Image = null;
                if (chkPScan.Checked)
                    chkPScan.Checked = false;
            }
            // sync status to global var
            modAccuStep.blnHeartBeat = mnuHartBeatEnb.Checked;
        }

        /// <summary>
        /// tDelay Tick event. Global timout abandon and reset.  Used for serial port timout.
        /// </summary>
        private void tDelay_Tick(System.Object sender, System.EventArgs e)
        {
            // -1 in iTimed_Out is the timeout mark left for the serial code; disabling the timer
            // on its first tick makes it fire once per start.
            modAccuStep.iTimed_Out = -1;
            tDelay.Enabled = false;
        }

        /// <summary>
        /// Button flasher label to simulate a pulse during serial port usage
        /// </summary>
        private void tUsageTimer_Tick(System.Object sender, System.EventArgs e)
        {
            // Runs once after the interval set by its starter (3000 ms in Recall_ReadXML). The
            // progress bar is hidden only if no recall is running at that moment, but the request
            // flag is cleared either way.
            if (modAccuStep.blnHideProgBar)
            {
                if (cmdRecall.Enabled) ssbProgBar.Visible = false;
                modAccuStep.blnHideProgBar = false;
            }
            tUsageTimer.Enabled = false;
        }

        // View to update twins Microstep ctrls when base Microstep ctrl is changed

        private void nupdnMSEL_ValueChanged(System.Object sender, System.EventArgs e)
        {
            // MSEL
            txtMSEL.Text = Strings.Format(modAccuStep.iMSELarray[Conversions.ToInteger(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null))], "");
            txtMSEL.ForeColor = Color.Blue;
            txtMSELb.Text = Strings.Format(modAccuStep.iMSELarray[Conversions.ToInteger(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null))], "");
            txtMSELb.ForeColor = Color.Blue;
            // The pending MSEL is the iMSELarray entry at the selector index, not the index
            // itself; Recall_ReadXML maps the other way with MSELlookUPtbl.
            modAccuStep.iMSELnew = modAccuStep.iMSELarray[Conversions.ToInteger(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null))];
            if (modAccuStep.iMSELnew == modAccuStep.iMSEL)
            {
                txtMSEL.ForeColor = Color.Black;
                txtMSELb.ForeColor = Color.Black;
            }
            // Both the b twin and the base control get the sender's value. The one that already
            // holds it raises no ValueChanged, so the mirroring ends after one extra call of this
            // handler.
            nupdnMSELb.Value = Conversions.ToDecimal(NewLateBinding.LateGet(sender, null, "value", new object[] { }, null, null, null));
            nupdnMSEL.Value = Conversions.ToDecimal(NewLateBinding.LateGet(sender, null, "value", new object[] { }, null, null, null));
        }
        // View to update twins Hard Current ctrls when base Hard Current trk ctrl is changed

        private void nupdnHC_ValueChanged(System.Object sender, System.EventArgs e)
        {
            // HC
            txtHC.Text = Strings.Format(RuntimeHelpers.GetObjectValue(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null)), "") + " %";
            txtHC.ForeColor = Color.Blue;
            txtHCb.Text = Strings.Format(RuntimeHelpers.GetObjectValue(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null)), "") + " %";
            txtHCb.ForeColor = Color.Blue;
            // The pending value is the raw percent number; the text boxes add the % suffix.
            modAccuStep.iHCnew = Conversions.ToShort(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null));
            if (modAccuStep.iHCnew == modAccuStep.iHC)
            {
                txtHC.ForeColor = Color.Black;
                txtHCb.ForeColor = Color.Black;
            }
            // Mirrored to both controls in the same way as in nupdnMSEL_ValueChanged.
            nupdnHC.Value = Conversions.ToDecimal(NewLateBinding.LateGet(sender, null, "value", new object[] { }, null, null, null));
            nupdnHCb.Value = Conversions.ToDecimal(NewLateBinding.LateGet(sender, null, "value", new object[] { }, null, null, null));
        }
        // View to update twins Run Current ctrls when base Run Current ctrl is changed

        private void nupdnRC_ValueChanged(System.Object sender, System.EventArgs e)
        {
            // R.C.
            txtRC.Text = Strings.Format(RuntimeHelpers.GetObjectValue(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null)), "") + " %";
            txtRC.ForeColor = Color.Blue;
            txtRCb.Text = Strings.Format(RuntimeHelpers.GetObjectValue(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null)), "") + " %";
            txtRCb.ForeColor = Color.Blue;
            // The pending run current is the raw percent number; the text boxes add the % suffix.
            modAccuStep.iRCnew = Conversions.ToShort(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null));
            if (modAccuStep.iRCnew == modAccuStep.iRC)
            {
                txtRC.ForeColor = Color.Black;
                txtRCb.ForeColor = Color.Black;
            }
            // Mirrored to both controls in the same way as in nupdnMSEL_ValueChanged.
            nupdnRC.Value = Conversions.ToDecimal(NewLateBinding.LateGet(sender, null, "value", new object[] { }, null, null, null));
            nupdnRCb.Value = Conversions.ToDecimal(NewLateBinding.LateGet(sender, null, "value", new object[] { }, null, null, null));
        }
        // View to update twins Hold Time ctrls when base Hold Time ctrl is changed

        private void nupdnHT_ValueChanged(System.Object sender, System.EventArgs e)
        {
            // Hold Time in bkcWtch
            txtHT.Text = Strings.Format(RuntimeHelpers.GetObjectValue(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null)), "");
            txtHT.ForeColor = Color.Blue;
            txtHTb.Text = Strings.Format(RuntimeHelpers.GetObjectValue(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null)), "");
            txtHTb.ForeColor = Color.Blue;
            // Unlike the other handlers, the pending hold time is parsed back from txtHT.Text,
            // which holds the plain formatted number.
            modAccuStep.intHTnew = Conversions.ToInteger(txtHT.Text);
            if (modAccuStep.intHTnew == modAccuStep.intHT)
            {
                txtHT.ForeColor = Color.Black;
                txtHTb.ForeColor = Color.Black;
            }
            // Mirrored to both controls in the same way as in nupdnMSEL_ValueChanged.
            nupdnHT.Value = Conversions.ToDecimal(NewLateBinding.LateGet(sender, null, "value", new object[] { }, null, null, null));
            nupdnHTb.Value = Conversions.ToDecimal(NewLateBinding.LateGet(sender, null, "value", new object[] { }, null, null, null));
        }

        private void nupdnCM_ValueChanged(System.Object sender, System.EventArgs e)
        {
            // AD
            txtCM.Text = Strings.Format(modAccuStep.strCMarray[Conversions.ToInteger(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null))], "");
            txtCM.ForeColor = Color.Blue;
            txtCMb.Text = Strings.Format(modAccuStep.strCMarray[Conversions.ToInteger(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null))], "");
            txtCMb.ForeColor = Color.Blue;
            // Only the first character of the strCMarray entry is parsed as the pending value, so
            // each entry has to begin with its one-digit code; the text boxes show the whole
            // entry.
            modAccuStep.iCMnew = Conversions.ToShort(Strings.Left(modAccuStep.strCMarray[Conversions.ToInteger(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null))], 1));
            if (modAccuStep.iCMnew == modAccuStep.iCM)
            {
                txtCM.ForeColor = Color.Black;
                txtCMb.ForeColor = Color.Black;
            }
            // Mirrored to both controls in the same way as in nupdnMSEL_ValueChanged.
            nupdnCM.Value = Conversions.ToDecimal(NewLateBinding.LateGet(sender, null, "value", new object[] { }, null, null, null));
            nupdnCMb.Value = Conversions.ToDecimal(NewLateBinding.LateGet(sender, null, "value", new object[] { }, null, null, null));
        }

        private void nupdnFM_ValueChanged(System.Object sender, System.EventArgs e)
        {
            // AD
            txtFM.Text = Strings.Format(modAccuStep.strFMarray[Conversions.ToInteger(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null))], "");
            txtFM.ForeColor = Color.Blue;
            txtFMb.Text = Strings.Format(modAccuStep.strFMarray[Conversions.ToInteger(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null))], "");
            txtFMb.ForeColor = Color.Blue;
            // As for CM, only the first character of the strFMarray entry is parsed as the pending
            // value.
            modAccuStep.iFMnew = Conversions.ToShort(Strings.Left(modAccuStep.strFMarray[Conversions.ToInteger(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null))], 1));
            if (modAccuStep.iFMnew == modAccuStep.iFM)
            {
                txtFM.ForeColor = Color.Black;
                txtFMb.ForeColor = Color.Black;
            }
            // Mirrored to both controls in the same way as in nupdnMSEL_ValueChanged.
            nupdnFM.Value = Conversions.ToDecimal(NewLateBinding.LateGet(sender, null, "value", new object[] { }, null, null, null));
            nupdnFMb.Value = Conversions.ToDecimal(NewLateBinding.LateGet(sender, null, "value", new object[] { }, null, null, null));
        }
        // View to update twins Encoder Acceleration ctrls when base Encoder Acceleration ctrl is changed

        private void nupdnEA_ValueChanged(System.Object sender, System.EventArgs e)
        {
            // EA
            txtEA.Text = Strings.Format(RuntimeHelpers.GetObjectValue(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null)), "");
            txtEA.ForeColor = Color.Blue;
            txtEAb.Text = Strings.Format(RuntimeHelpers.GetObjectValue(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null)), "");
            txtEAb.ForeColor = Color.Blue;
            // The pending EA is the selector value itself, converted to short.
            modAccuStep.iEAnew = Conversions.ToShort(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null));
            if (modAccuStep.iEAnew == modAccuStep.iEA)
            {
                txtEA.ForeColor = Color.Black;
                txtEAb.ForeColor = Color.Black;
            }
            // Mirrored to both controls in the same way as in nupdnMSEL_ValueChanged.
            nupdnEA.Value = Conversions.ToDecimal(NewLateBinding.LateGet(sender, null, "value", new object[] { }, null, null, null));
            nupdnEAb.Value = Conversions.ToDecimal(NewLateBinding.LateGet(sender, null, "value", new object[] { }, null, null, null));
        }
        // View to update twins Fault Error ctrls when base Fault Error ctrl is changed

        private void nupdnFE_ValueChanged(System.Object sender, System.EventArgs e)
        {
            // FE
            txtFE.Text = Strings.Format(RuntimeHelpers.GetObjectValue(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null)), "") + " mS";
            // The text boxes carry an mS suffix; the pending value is the raw number.
            txtFE.ForeColor = Color.Blue;
            txtFEb.Text = Strings.Format(RuntimeHelpers.GetObjectValue(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null)), "") + " mS";
            txtFEb.ForeColor = Color.Blue;
            modAccuStep.iFEnew = Conversions.ToShort(NewLateBinding.LateGet(sender, null, "Value", new object[] { }, null, null, null));
            if (modAccuStep.iFEnew == modAccuStep.iFE)
            {
                txtFE.ForeColor = Color.Black;
                txtFEb.ForeColor = Color.Black;
            }
            // Mirrored to both controls in the same way as in nupdnMSEL_ValueChanged.
            nupdnFE.Value = Conversions.ToDecimal(NewLateBinding.LateGet(sender, null, "value", new object[] { }, null, null, null));
            nupdnFEb.Value = Conversions.ToDecimal(NewLateBinding.LateGet(sender, null, "value", new object[] { }, null, null, null));
        }
        // Child and Twin Checkbox handlers are in this section
        // So that base library elemants are updated at the same time via custom switch call

        private void chkCI1_CheckedChanged(System.Object sender, System.EventArgs e)
        {
            // The pending CI value is rebuilt from zero as the sum of the Tag values of the
            // checked boxes, so each Tag acts as a bit weight (Recall_ReadXML tests them with
            // AND). For example, tags 1 and 2 with both boxes checked give 3.
            modAccuStep.iCInew = 0;
            // The sender's AccessibleName tells which pair changed. For the base pair, its states
            // are summed and copied to the b twins; otherwise the twins are summed and copied
            // back. Both branches weight by the base boxes' Tags.
            if (Conversions.ToBoolean(Operators.OrObject(Operators.CompareObjectEqual(NewLateBinding.LateGet(sender, null, "accessibleName", new object[] { }, null, null, null), "chkCI1", false), Operators.CompareObjectEqual(NewLateBinding.LateGet(sender, null, "accessibleName", new object[] { }, null, null, null), "chkCI2", false))))
            {
                if (chkCI1.Checked)
                    modAccuStep.iCInew = (Int16)(modAccuStep.iCInew + Conversions.ToInteger(chkCI1.Tag));
                if (chkCI2.Checked)
                    modAccuStep.iCInew = (Int16)(modAccuStep.iCInew + Conversions.ToInteger(chkCI2.Tag));
                // Copying raises CheckedChanged on the twins, which computes the same sum from
                // them; once both pairs agree, no further events fire.
                chkCI1b.Checked = chkCI1.Checked;
                chkCI2b.Checked = chkCI2.Checked;
            }
            else
            {
                // Twin pair changed: the same sum is taken from the b boxes.
                if (chkCI1b.Checked)
                    modAccuStep.iCInew = (Int16)(modAccuStep.iCInew + Conversions.ToInteger(chkCI1.Tag));
                if (chkCI2b.Checked)
                    modAccuStep.iCInew = (Int16)(modAccuStep.iCInew + Conversions.ToInteger(chkCI2.Tag));
                chkCI1.Checked = chkCI1b.Checked;
                chkCI2.Checked = chkCI2b.Checked;
            }
            // Blue when the pending value differs from iCI, the value loaded from the motor; the
            // frames carry the colour, not the boxes.
            if (modAccuStep.iCInew != modAccuStep.iCI)
            {
                fraCI.ForeColor = Color.Blue;       // this one is the object that actual displays the message
                fraCIb.ForeColor = Color.Blue;      // sync the twin
            }
            else
            {
                fraCI.ForeColor = Color.Black;      // this one is the object that actual displays the message
                fraCIb.ForeColor = Color.Black;     // sync the twin
            }
        }

        /// <summary>
        /// With blnMDT set, the selector is pinned to 3. Setting Value re-runs this handler, which
        /// then finds 3 and goes on normally.
        /// </summary>
        private void nupdnAS_ValueChanged(System.Object sender, System.EventArgs e)
        {
            // AS
            if (modAccuStep.blnMDT)
            {
                if (!(nupdnAS.Value == 3M))
                    nupdnAS.Value = 3M;

                // strASarray is indexed directly by the selector value in both branches.
                txtAS.Text = Strings.Format(modAccuStep.strASarray[Convert.ToInt32(nupdnAS.Value)], "");
                txtAS.ForeColor = Color.Blue;
            }
            else
            {
                txtAS.Text = Strings.Format(modAccuStep.strASarray[Convert.ToInt32(nupdnAS.Value)], "");
                txtAS.ForeColor = Color.Blue;
            }
            // The pending AS is the selector index itself.
            modAccuStep.iASnew = Convert.ToInt16(nupdnAS.Value);
            if (modAccuStep.iASnew == modAccuStep.iAS) txtAS.ForeColor = Color.Black;
        }

        /// <summary>
        /// The text box shows the strELarray entry without its last two characters. The pending
        /// value is the number before the first space in the entry.
        /// </summary>
        private void nupdnEL_ValueChanged(System.Object sender, System.EventArgs e)
        {
            // EL
            txtEL.Text = Strings.Left(modAccuStep.strELarray[Convert.ToInt32(nupdnEL.Value)], Strings.Len(modAccuStep.strELarray[Convert.ToInt32(nupdnEL.Value)]) - 2);  // it's really an integer
            txtEL.ForeColor = Color.Blue;
            // f1 is the length of the text before the first space: the 1-based InStr position
            // minus one.
            short f1 = (short)(Strings.InStr(modAccuStep.strELarray[Convert.ToInt32(nupdnEL.Value)], " ", CompareMethod.Binary) - 1);
            modAccuStep.iELnew = (Int16)Conversions.ToInteger(Strings.Left(modAccuStep.strELarray[Convert.ToInt32(nupdnEL.Value)], f1));
            if (modAccuStep.iELnew == modAccuStep.iEL) txtEL.ForeColor = Color.Black;
        }

        private void nupdnCA_ValueChanged(System.Object sender, System.EventArgs e)
        {
            // CA
            txtCA.Text = modAccuStep.strCAarray[Convert.ToInt32(nupdnCA.Value)];
            txtCA.ForeColor = Color.Blue;
            // The pending CA is the selector index; the text comes from strCAarray.
            modAccuStep.iCAnew = Convert.ToInt16(nupdnCA.Value);
            if (modAccuStep.iCAnew == modAccuStep.iCA) txtCA.ForeColor = Color.Black;
        }

        private void nupdnCA2_ValueChanged(System.Object sender, System.EventArgs e)
        {
            // CA2
            txtCA2.Text = Strings.Format(nupdnCA2.Value, "");
            txtCA2.ForeColor = Color.Blue;
            // The pending CA2 is the selector value, shown as plain text.
            modAccuStep.iCA2new = Convert.ToInt16(nupdnCA2.Value);
            if (modAccuStep.iCA2new == modAccuStep.iCA2) txtCA2.ForeColor = Color.Black;
        }

        private void nupdnCC_ValueChanged(System.Object sender, System.EventArgs e)
        {
            // CC
            txtCC.Text = Strings.Format(nupdnCC.Value, "") + " %";
            txtCC.ForeColor = Color.Blue;
            // The pending CC is the selector value; the text adds a % suffix.
            modAccuStep.iCCnew = Convert.ToInt16(nupdnCC.Value);
            if (modAccuStep.iCCnew == modAccuStep.iCC) txtCC.ForeColor = Color.Black;
        }
    }
}
