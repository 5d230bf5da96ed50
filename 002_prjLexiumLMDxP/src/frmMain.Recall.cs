/*
 * Copies the parameter values in modAccuStep's ...prev fields, the last set read, into the current
 * fields and the form's controls. Each value is stored in its modAccuStep field before its control
 * is set. The control's change handler, such as nupdnRC_ValueChanged, then compares pending
 * against current and ends in black. Values outside the known range turn their frame or text red
 * instead. Model and encoder flags are chosen from iMMprev before any parameter is shown. Any
 * exception stops the copy and is reported by message box, and the status line and the
 * progress-bar timer are reset whether or not it failed.
 */
using System;
using System.Drawing;
using System.IO.Ports;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using modAccuStep = prjLexiumLMDxP.modAccuStep;

namespace prjLexiumLMDxP
{
	public partial class frmMain : Form
	{
		private void Recall_ReadXML()
		{
			int i = 0;
			int tempCI;
			int tempAO;
			int tempViewSelect;
			int tempTabMotSelect;
			int tempTabParSelect;
			string strNR;
			try
			{
				// blnHasENC is set true first, so the nupdnApp_ValueChanged raised by the model
				// switch below does not skip application 3; only the default case clears it.
				modAccuStep.blnHasENC = true;
				cmdCF.Enabled = true;
				cmdSC1.Enabled = true;
				cmdSC0.Enabled = true;
				// iMMprev decides which of the four model flags is set. Values 1 to 4 also become
				// iMM and the application selector value; any other value clears every flag and
				// marks no encoder.
				switch (modAccuStep.iMMprev)
				{
					case 1:
					{
						modAccuStep.blnMDM = true;
						modAccuStep.blnMDO = false;
						modAccuStep.blnMDT = false;
						modAccuStep.blnMDV = false;
						modAccuStep.iMM = 1;
						// When the selector already shows this number, the assignment below raises
						// no ValueChanged, so SetPARAview is called directly, with the selected
						// tabs saved before and put back after the call.
						if (Convert.ToDecimal(nupdnApp.Value) == modAccuStep.iMM)
						{
							tempViewSelect = tabMain.SelectedIndex;
							tempTabParSelect = TabAccuStep.SelectedIndex;
							SetPARAview(Convert.ToInt16(nupdnApp.Value), 1);
							tabMain.SelectedIndex = tempViewSelect;
							TabAccuStep.SelectedIndex = tempTabParSelect;
						}
						// If the number differs, this assignment raises nupdnApp_ValueChanged,
						// which refreshes the view itself; with iMM already set, that handler
						// turns the frame black.
						nupdnApp.Value = modAccuStep.iMM;
						fraAppSelect.ForeColor = Color.Black;
						// Of the four models only 3 enables fraTorque, and models 2, 3 and 4 also
						// switch the form to advanced mode.
						fraTorque.Enabled = false;
						break;
					}
					
					case 3:
					{
						modAccuStep.blnMDT = true;
						modAccuStep.blnMDO = false;
						modAccuStep.blnMDM = false;
						modAccuStep.blnMDV = false;
						modAccuStep.iMM = 3;
						if (Convert.ToDecimal(nupdnApp.Value) == modAccuStep.iMM)
						{
							tempViewSelect = tabMain.SelectedIndex;
							tempTabMotSelect = TabMotion.SelectedIndex;
							tempTabParSelect = TabAccuStep.SelectedIndex;
							SetPARAview(Convert.ToInt16(nupdnApp.Value), 1);
							tabMain.SelectedIndex = tempViewSelect;
							TabMotion.SelectedIndex = tempTabMotSelect;
							TabAccuStep.SelectedIndex = tempTabParSelect;
						}
						nupdnApp.Value = modAccuStep.iMM;
						fraAppSelect.ForeColor = Color.Black;
						fraTorque.Enabled = true;
						if (!radAdvancedMode.Checked) radAdvancedMode.Checked = true;
						break;
					}
					
					case 2:
					{
						modAccuStep.blnMDO = true;
						modAccuStep.blnMDM = false;
						modAccuStep.blnMDT = false;
						modAccuStep.blnMDV = false;
						modAccuStep.iMM = 2;
						if (Convert.ToDecimal(nupdnApp.Value) == modAccuStep.iMM)
						{
							tempViewSelect = tabMain.SelectedIndex;
							tempTabMotSelect = TabMotion.SelectedIndex;
							tempTabParSelect = TabAccuStep.SelectedIndex;
							SetPARAview(Convert.ToInt16(nupdnApp.Value), 1);
							tabMain.SelectedIndex = tempViewSelect;
							TabMotion.SelectedIndex = tempTabMotSelect;
							TabAccuStep.SelectedIndex = tempTabParSelect;
						}
						nupdnApp.Value = modAccuStep.iMM;
						fraAppSelect.ForeColor = Color.Black;
						fraTorque.Enabled = false;
						if (!radAdvancedMode.Checked) radAdvancedMode.Checked = true;
						break;
					}
					
					case 4:
					{
						modAccuStep.blnMDV = true;
						modAccuStep.blnMDO = false;
						modAccuStep.blnMDT = false;
						modAccuStep.blnMDM = false;
						modAccuStep.iMM = 4;
						if (Convert.ToDecimal(nupdnApp.Value) == modAccuStep.iMM)
						{
							tempViewSelect = tabMain.SelectedIndex;
							tempTabMotSelect = TabMotion.SelectedIndex;
							tempTabParSelect = TabAccuStep.SelectedIndex;
							SetPARAview(Convert.ToInt16(nupdnApp.Value), 1);
							tabMain.SelectedIndex = tempViewSelect;
							TabMotion.SelectedIndex = tempTabMotSelect;
							TabAccuStep.SelectedIndex = tempTabParSelect;
						}
						nupdnApp.Value = modAccuStep.iMM;
						fraAppSelect.ForeColor = Color.Black;
						fraTorque.Enabled = false;
						if (!radAdvancedMode.Checked) radAdvancedMode.Checked = true;
						break;
					}
					
					default:
					{
						// Unknown model: no model flag is set and no encoder is assumed, while the
						// selector and the view are left as they are.
						modAccuStep.blnMDO = false;
						modAccuStep.blnMDT = false;
						modAccuStep.blnMDM = false;
						modAccuStep.blnMDV = false;
						modAccuStep.blnHasENC = false;
						break;
					}
				}
				modAccuStep.blnCWvalid = false;
				modAccuStep.blnCAduelArg = true;
				
				// Encoder mode 0 to 4 is stored and shown at the same index in strEMarray; any
				// other value only turns the text red and keeps the previous iEM and selection.
				switch (modAccuStep.iEMprev)
				{
					case 0:
					{
						txtEM.Text = modAccuStep.strEMarray[0];
						modAccuStep.iEM = 0;
						nupdnEM.Value = 0M;
						txtEM.ForeColor = Color.Black;
						break;
					}
					case 1:
					{
						txtEM.Text = modAccuStep.strEMarray[1];
						modAccuStep.iEM = 1;
						nupdnEM.Value = 1M;
						txtEM.ForeColor = Color.Black;
						break;
					}
					case 2:
					{
						txtEM.Text = modAccuStep.strEMarray[2];
						modAccuStep.iEM = 2;
						nupdnEM.Value = 2M;
						txtEM.ForeColor = Color.Black;
						break;
					}
					
					case 3:
					{
						txtEM.Text = modAccuStep.strEMarray[3];
						modAccuStep.iEM = 3;
						nupdnEM.Value = 3M;
						txtEM.ForeColor = Color.Black;
						break;
					}
					
					case 4:
					{
						txtEM.Text = modAccuStep.strEMarray[4];
						modAccuStep.iEM = 4;
						nupdnEM.Value = 4M;
						txtEM.ForeColor = Color.Black;
						break;
					}
					default:
					{
						txtEM.ForeColor = Color.Red;
						break;
					}
				}
				// The BD value is a code, not an index: 48, 96, 19, 38 and 11 map to selector
				// positions 1 to 5 in that order. Any other code leaves intBD and the selector
				// unchanged and marks the text red.
				i = modAccuStep.intBDprev;
				
				switch (i)
				{
					case 48:
					{
						txtBD.Text = modAccuStep.strBDarray[1];
						modAccuStep.intBD = 48;
						nupdnBD.Value = 1M;
						txtBD.ForeColor = Color.Black;
						break;
					}
					
					case 96:
					{
						txtBD.Text = modAccuStep.strBDarray[2];
						modAccuStep.intBD = 96;
						nupdnBD.Value = 2M;
						txtBD.ForeColor = Color.Black;
						break;
					}
					
					case 19:
					{
						txtBD.Text = modAccuStep.strBDarray[3];
						modAccuStep.intBD = 19;
						nupdnBD.Value = 3M;
						txtBD.ForeColor = Color.Black;
						break;
					}
					
					case 38:
					{
						txtBD.Text = modAccuStep.strBDarray[4];
						modAccuStep.intBD = 38;
						nupdnBD.Value = 4M;
						txtBD.ForeColor = Color.Black;
						break;
					}
					
					case 11:
					{
						txtBD.Text = modAccuStep.strBDarray[5];
						modAccuStep.intBD = 11;
						nupdnBD.Value = 5M;
						txtBD.ForeColor = Color.Black;
						break;
					}
					default:
					{
						txtBD.ForeColor = Color.Red;
						break;
					}
				}
				
				// The DN text passes through the text box, so strDN holds exactly what the box
				// shows.
				strNR = modAccuStep.strDNprev;
				txtDN.Text = strNR;
				modAccuStep.strDN = txtDN.Text;
				modAccuStep.iPY = modAccuStep.iPYprev;
				// Two-state radio groups: 0 and 1 check one button each, and any other value
				// unchecks both and marks the frame red.
				if (modAccuStep.iPY == 0)
				{
					radPYdis.Checked = true;
					fraPY.ForeColor = Color.Black;
				}
				else if (modAccuStep.iPY == 1)
				{
					radPYenb.Checked = true;
					fraPY.ForeColor = Color.Black;
				}
				else
				{
					radPYdis.Checked = false;
					radPYenb.Checked = false;
					fraPY.ForeColor = Color.Red;
				}
				
				modAccuStep.iQD = modAccuStep.iQDprev;
				if (modAccuStep.iQD == 0)
				{
					radQDdis.Checked = true;
					fraQD.ForeColor = Color.Black;
				}
				else if (modAccuStep.iQD == 1)
				{
					radQDenb.Checked = true;
					fraQD.ForeColor = Color.Black;
				}
				else
				{
					radQDdis.Checked = false;
					radQDenb.Checked = false;
					fraQD.ForeColor = Color.Red;
				}
				
				// CE has three valid states, 0 to 2; anything else clears all three radios.
				modAccuStep.iCE = modAccuStep.iCEprev;
				if (modAccuStep.iCE == 0)
				{
					radCntCdis.Checked = true;
					fraContC.ForeColor = Color.Black;
				}
				else if (modAccuStep.iCE == 1)
				{
					radCntCenb.Checked = true;
					fraContC.ForeColor = Color.Black;
				}
				else if (modAccuStep.iCE == 2)
				{
					radCntCaddy.Checked = true;
					fraContC.ForeColor = Color.Black;
				}
				else
				{
					radCntCaddy.Checked = false;
					radCntCdis.Checked = false;
					radCntCenb.Checked = false;
					fraContC.ForeColor = Color.Red;
				}
				
				// CK also sets blnCKenb: true for modes 1 and 2, false for off or an unknown
				// value.
				modAccuStep.iCK = modAccuStep.iCKprev;
				if (modAccuStep.iCK == 0)
				{
					radCKoff.Checked = true;
					fraCheckSum.ForeColor = Color.Black;
					modAccuStep.blnCKenb = false;
				}
				else if (modAccuStep.iCK == 1)
				{
					radCK1.Checked = true;
					fraCheckSum.ForeColor = Color.Black;
					modAccuStep.blnCKenb = true;
				}
				else if (modAccuStep.iCK == 2)
				{
					radCK2.Checked = true;
					fraCheckSum.ForeColor = Color.Black;
					modAccuStep.blnCKenb = true;
				}
				else
				{
					radCK1.Checked = false;
					radCK2.Checked = false;
					radCKoff.Checked = false;
					fraCheckSum.ForeColor = Color.Red;
					modAccuStep.blnCKenb = false;
				}
				
				// For DG, 0 checks the enable button and 1 the disable button, the reverse order
				// of the PY and QD groups.
				modAccuStep.iDG = modAccuStep.iDGprev;
				if (modAccuStep.iDG == 0)
				{
					radDGenb.Checked = true;
					fraDG.ForeColor = Color.Black;
				}
				else if (modAccuStep.iDG == 1)
				{
					radDGdis.Checked = true;
					fraDG.ForeColor = Color.Black;
				}
				else
				{
					radDGdis.Checked = false;
					radDGenb.Checked = false;
					fraDG.ForeColor = Color.Red;
				}
				
				modAccuStep.iES = modAccuStep.iESprev;
				if (modAccuStep.iES == 0)
				{
					radES0.Checked = true;
					fraES.ForeColor = Color.Black;
				}
				else if (modAccuStep.iES == 1)
				{
					radES1.Checked = true;
					fraES.ForeColor = Color.Black;
				}
				else if (modAccuStep.iES == 2)
				{
					radES2.Checked = true;
					fraES.ForeColor = Color.Black;
				}
				else if (modAccuStep.iES == 3)
				{
					radES3.Checked = true;
					fraES.ForeColor = Color.Black;
				}
				else
				{
					radES0.Checked = false;
					radES1.Checked = false;
					radES2.Checked = false;
					radES3.Checked = false;
					fraES.ForeColor = Color.Red;
				}
				
				modAccuStep.iRC = modAccuStep.iRCprev;
				// Setting each selector to its Maximum first makes the next assignment a change,
				// so its ValueChanged handler runs even when the loaded value equals the one
				// already shown. A loaded value outside the selector's range throws and ends the
				// copy in the catch below.
				nupdnRC.Value = nupdnRC.Maximum;
				nupdnRC.Value = modAccuStep.iRC;
				txtRC.ForeColor = Color.Black;
				modAccuStep.iHC = modAccuStep.iHCprev;
				nupdnHC.Value = nupdnHC.Maximum;
				nupdnHC.Value = modAccuStep.iHC;
				txtHC.ForeColor = Color.Black;
				modAccuStep.intHT = modAccuStep.intHTprev;
				nupdnHT.Value = nupdnHT.Maximum;
				nupdnHT.Value = modAccuStep.intHT;
				txtHT.ForeColor = Color.Black;
				modAccuStep.iMSEL = modAccuStep.iMSELprev;
				// MSELlookUPtbl turns the stored MSEL value into a selector index; a result above
				// 19 counts as no match and shows Error, leaving the selector alone.
				tempCI = MSELlookUPtbl(modAccuStep.iMSEL);
				if (tempCI > 19)
				{
					txtMSEL.Text = "Error";
					txtMSEL.ForeColor = Color.Red;
				}
				else
				{
					nupdnMSEL.Value = tempCI;
					txtMSEL.Text = Strings.Format(modAccuStep.iMSELarray[Convert.ToInt32(nupdnMSEL.Value)], "");
					txtMSEL.ForeColor = Color.Black;
				}
				
				modAccuStep.iDE = modAccuStep.iDEprev;
				// iDE is turned into hex text and that text parsed as a number before bits are
				// tested: bit 0 picks the radio and bit 1 the text. For example, iDE = 3 gives
				// "3", which checks radDEenb and shows Enabled.
				if ((Convert.ToInt64(Conversion.Hex(modAccuStep.iDE)) & 1L) != 0)
				{
					radDEenb.Checked = true;
				}
				else
				{
					radDEdis.Checked = true;
				}
				if ((Convert.ToInt64(Conversion.Hex(modAccuStep.iDE)) & 2L) != 0)
				{
					txtDE.Text = "Enabled";
				}
				else
				{
					txtDE.Text = "Disabled";
				}
				
				fraDE.ForeColor = Color.Black;
				// MAXPOWER is 2 only for this Dec2Bin call, whose result goes into the frame
				// title, and is set to 8 right after.
				modAccuStep.MAXPOWER = 2;
				fraDE.Text = "Drive Enable State  - (" + Strings.Format(modAccuStep.Dec2Bin(ref modAccuStep.iDE), "") + ")";
				modAccuStep.MAXPOWER = 8;
				modAccuStep.intA = modAccuStep.intAprev;
				nupdnA.Value = nupdnA.Maximum;
				nupdnA.Value = modAccuStep.intA;
				txtA.ForeColor = Color.Black;
				modAccuStep.intD = modAccuStep.intDprev;
				nupdnD.Value = nupdnD.Maximum;
				nupdnD.Value = modAccuStep.intD;
				txtD.ForeColor = Color.Black;
				modAccuStep.u16MT = modAccuStep.u16MTprev;
				nupdnMT.Value = nupdnMT.Maximum;
				nupdnMT.Value = modAccuStep.u16MT;
				txtMT.ForeColor = Color.Black;
				modAccuStep.intVI = modAccuStep.intVIprev;
				nupdnVI.Value = nupdnVI.Maximum;
				nupdnVI.Value = modAccuStep.intVI;
				txtVI.ForeColor = Color.Black;
				modAccuStep.intVM = modAccuStep.intVMprev;
				nupdnVM.Value = nupdnVM.Maximum;
				nupdnVM.Value = modAccuStep.intVM;
				txtVM.ForeColor = Color.Black;
				// These text boxes have no ...prev source here and are emptied instead of keeping
				// an earlier reading.
				txtV.Text = "";
				txtMV.Text = "";
				txtVC.Text = "";
				modAccuStep.intSL = modAccuStep.intSLprev;
				txtSL.Text = modAccuStep.intSL.ToString();
				modAccuStep.iVF = modAccuStep.iVFprev;
				nupdnVF.Value = nupdnVF.Maximum;
				nupdnVF.Value = modAccuStep.iVF;
				txtVF.ForeColor = Color.Black;
				modAccuStep.iFE = modAccuStep.iFEprev;
				nupdnFE.Value = nupdnFE.Maximum;
				nupdnFE.Value = modAccuStep.iFE;
				txtFE.ForeColor = Color.Black;
				// FM, CM and several selectors after them are set without the Maximum step, so
				// their handlers run only when the value actually changes.
				modAccuStep.iFM = modAccuStep.iFMprev;
				nupdnFM.Value = modAccuStep.iFM;
				txtFM.ForeColor = Color.Black;
				modAccuStep.iCM = modAccuStep.iCMprev;
				nupdnCM.Value = modAccuStep.iCM;
				txtCM.ForeColor = Color.Black;
				// iCI is set before the boxes, so each chkCI1_CheckedChanged raised here compares
				// against the new value. A box is checked when iCI AND its Tag is non-zero; for
				// example, iCI = 3 with tags 1 and 2 checks both.
				modAccuStep.iCI = modAccuStep.iCIprev;
				chkCI1.Checked = Conversions.ToBoolean(Operators.AndObject(modAccuStep.iCI, chkCI1.Tag));
				chkCI2.Checked = Conversions.ToBoolean(Operators.AndObject(modAccuStep.iCI, chkCI2.Tag));
				fraCI.ForeColor = Color.Black;
				modAccuStep.iID = modAccuStep.iIDprev;
				nupdnID.Value = modAccuStep.iID;
				txtID.ForeColor = Color.Black;
				modAccuStep.iDD = modAccuStep.iDDprev;
				nupdnDD.Value = modAccuStep.iDD;
				txtDD.ForeColor = Color.Black;
				modAccuStep.iSD = modAccuStep.iSDprev;
				nupdnSD.Value = modAccuStep.iSD;
				txtSD.ForeColor = Color.Black;
				modAccuStep.iEA = modAccuStep.iEAprev;
				nupdnEA.Value = modAccuStep.iEA;
				txtEA.ForeColor = Color.Black;
				modAccuStep.iIA = modAccuStep.iIAprev;
				// Only bit 0 of IA is shown.
				chkIA.Checked = (modAccuStep.iIA & 1) != 0;
				fraIA.ForeColor = Color.Black;
				// The AO value is put in the frame title and handed to BuildAttnOut before intAO
				// is updated.
				tempAO = modAccuStep.intAOprev;
				fraAO.Text = "Attn. output && LED2 (" + Strings.Format(tempAO, "") + ")";
				BuildAttnOut(tempAO);
				modAccuStep.intAO = tempAO;
				fraAO.ForeColor = Color.Black;
				modAccuStep.iSP = modAccuStep.iSPprev;
				nupdnSP.Value = modAccuStep.iSP;
				txtSP.ForeColor = Color.Black;
				modAccuStep.iWT = modAccuStep.iWTprev;
				nupdnWT.Value = modAccuStep.iWT;
				txtWT.ForeColor = Color.Black;
				modAccuStep.iAS = modAccuStep.iASprev;
				nupdnAS.Value = modAccuStep.iAS;
				txtAS.ForeColor = Color.Black;
				modAccuStep.iEL = modAccuStep.iELprev;
				// EncLookUPtble maps the stored EL value to a selector index; a result above 8
				// means no match and shows Error.
				tempCI = EncLookUPtble(modAccuStep.iEL);
				if (tempCI > 8)
				{
					txtEL.Text = "Error";
					txtEL.ForeColor = Color.Red;
				}
				else
				{
					nupdnEL.Value = tempCI;
					txtEL.ForeColor = Color.Black;
				}
				modAccuStep.iCB = modAccuStep.iCBprev;
				nupdnCB.Value = modAccuStep.iCB;
				txtCB.ForeColor = Color.Black;
				
				txtLL.Text = "";
				modAccuStep.intLD = modAccuStep.intLDprev;
				nupdnLD.Value = nupdnLD.Maximum;
				nupdnLD.Value = modAccuStep.intLD;
				txtLD.ForeColor = Color.Black;
				modAccuStep.intLG = modAccuStep.intLGprev;
				nupdnLG.Value = nupdnLG.Maximum;
				nupdnLG.Value = modAccuStep.intLG;
				txtLG.ForeColor = Color.Black;
				modAccuStep.strMU = modAccuStep.strMUprev;
				// MU is kept as a string and parsed to an integer for the selector. chkMU is
				// disabled while MU and MF are loaded, then enabled and checked.
				nupdnMU.Value = Conversions.ToInteger(modAccuStep.strMU);
				txtMU.ForeColor = Color.Black;
				chkMU.Enabled = false;
				modAccuStep.intMF = modAccuStep.intMFprev;
				nupdnMF.Value = nupdnMF.Maximum;
				nupdnMF.Value = modAccuStep.intMF;
				txtMF.ForeColor = Color.Black;
				chkMU.Enabled = true;
				chkMU.Checked = true;
				// A TQ reading below the selector's Minimum is replaced by 1 before it is stored
				// and shown.
				if (Convert.ToDecimal(modAccuStep.iTQprev) < nupdnTQ.Minimum) modAccuStep.iTQprev = 1;
				modAccuStep.iTQ = modAccuStep.iTQprev;
				nupdnTQ.Value = nupdnTQ.Maximum;
				nupdnTQ.Value = modAccuStep.iTQ;
				txtTQ.ForeColor = Color.Black;
				txtT.Text = "";
				
				// SS is loaded only when blnCWvalid is false; it was cleared earlier in this
				// method.
				if (!modAccuStep.blnCWvalid)
				{
					modAccuStep.intSS = modAccuStep.intSSprev;
					nupdnSS.Value = modAccuStep.intSS;
					txtSS.ForeColor = Color.Black;
				}
				modAccuStep.u16LT = modAccuStep.u16LTprev;
				nupdnLT.Value = nupdnLT.Maximum;
				nupdnLT.Value = modAccuStep.u16LT;
				txtLT.ForeColor = Color.Black;
				txtLR.Text = "";
				
				txtST.Text = "";
				modAccuStep.iAF = modAccuStep.iAFprev;
				nupdnAF.Value = nupdnAF.Maximum;
				nupdnAF.Value = modAccuStep.iAF;
				txtAF.ForeColor = Color.Black;
				modAccuStep.iAC = modAccuStep.iACprev;
				nupdnAC.Value = nupdnAC.Maximum;
				nupdnAC.Value = modAccuStep.iAC;
				txtAC.ForeColor = Color.Black;
				modAccuStep.iAD = modAccuStep.iADprev;
				nupdnAD.Value = nupdnAD.Maximum;
				nupdnAD.Value = modAccuStep.iAD;
				txtAD.ForeColor = Color.Black;
				modAccuStep.iAA = modAccuStep.iAAprev;
				nupdnAA.Value = nupdnAA.Maximum;
				nupdnAA.Value = modAccuStep.iAA;
				txtAA.ForeColor = Color.Black;
				// AM states 0 to 3 each check one radio; any other value only marks the frame red
				// and leaves the radios as they were.
				modAccuStep.iAM = modAccuStep.iAMprev;
				switch (modAccuStep.iAM)
				{
					case 0:
					{
						radAM0.Checked = true;
						fraAM.ForeColor = Color.Black;
						break;
					}
					case 1:
					{
						radAM1.Checked = true;
						fraAM.ForeColor = Color.Black;
						break;
					}
					
					case 2:
					{
						radAM2.Checked = true;
						fraAM.ForeColor = Color.Black;
						break;
					}
					
					case 3:
					{
						radAM3.Checked = true;
						fraAM.ForeColor = Color.Black;
						break;
					}
					default:
					{
						fraAM.ForeColor = Color.Red;
						break;
					}
				}
				// Version and other read-only fields are emptied; txtHWVerB copies txtHWVer after
				// it has been emptied.
				txtAI.Text = "";
				txtFWVer.Text = "";
				txtFWVerB.Text = "";
				txtAV.Text = "";
				txtHWVer.Text = "";
				txtHWVerB.Text = txtHWVer.Text;
				txtBV.Text = "";
				txtBTver.Text = "";
				// Factory-only fields are cleared and reset to black only when blnFactory is set.
				if (modAccuStep.blnFactory)
				{
					txtENClineFT.Text = "";
					fraENCft.ForeColor = Color.Black;
					txtPNft.Text = "";
					fraPNft.ForeColor = Color.Black;
					txtSNft.Text = "";
					fraSNft.ForeColor = Color.Black;
					txtMSKft.Text = "";
					txtPERft.Text = "";
					txtFRQft.Text = "";
					txtCTLft.Text = "";
					fraPWMft.ForeColor = Color.Black;
					txtCTLft.ForeColor = Color.Black;
					txtOpt1.Text = "";
					txtOpt2.Text = "";
					txtOpt3.Text = "";
					fraOptionSet.ForeColor = Color.Black;
				}
				txtVT.ForeColor = Color.Black;
				
				txtVT.Text = "";
				tooltip1.SetToolTip(txtER, modAccuStep.strErrCodearray[Convert.ToInt32(System.Math.Round(Conversion.Val("0")))]);
			}
			catch (Exception ex)
			{
				// ProjectData records the exception for Visual Basic's Err object and clears it
				// again after the messages.
				ProjectData.SetProjectError(ex);
				var excep = ex;
				// MsgBox returns 1 for OK, which shows the full exception; Cancel only closes the
				// message.
				modAccuStep.intPress = (short)Interaction.MsgBox("Read mnemonic error.\r\nClick 'OK' below for info or 'Cancel' to exit.", MsgBoxStyle.Critical | MsgBoxStyle.OkCancel, "Error -  Check power and communication cabling.");
				if (modAccuStep.intPress == 1) Interaction.MsgBox("        Error Details           \r\n\r\n" + excep.ToString(), MsgBoxStyle.Information, "Info");
				ProjectData.ClearProjectError();
			}
			// These run after success or failure: the status returns to ready, and tUsageTimer
			// hides the progress bar 3000 ms later if no recall is running then.
			lblDLstatus.Text = "Status: Ready";
			modAccuStep.blnHideProgBar = true;
			tUsageTimer.Interval = 3000;
			tUsageTimer.Enabled = true;
		}
	}
}
