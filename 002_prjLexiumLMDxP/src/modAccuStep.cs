/*
 * Holds the program's shared drive state as static fields that every form reads and writes
 * directly: application-mode flags, the drive, stored and edited value of each parameter, and
 * read-only tables that turn an index into display text. Because nothing is per-instance, a value
 * set by one form or test stays visible to all later code in the same process. Dec2Bin turns a
 * short into a fixed-width bit string.
 */
namespace prjLexiumLMDxP
{
	/// <summary>
	/// Drive parameters and display tables shared by the forms.
	/// Per mnemonic XX: XX = value in the drive, XXprev = stored (recalled or restored) value, XXnew = value in the controls.
	/// </summary>
	static class modAccuStep
	{
		// Application mode flags: 1 = MDM, 2 = MDO, 3 = MDT, 4 = MDV
		public static bool blnMDM, blnMDO, blnMDT, blnMDV;
		/// <summary>
		/// FormTests show that application 3 is skipped on the selector while blnHasENC is false.
		/// </summary>
		public static bool blnHasENC, blnCWvalid, blnCAduelArg, blnCKenb, blnFactory;
		public static bool blnHeartBeat, blnHideProgBar, blnInInterrupt;
		/// <summary>
		/// Indexes strAPPary; choosing MDT with an encoder leaves it at 3.
		/// </summary>
		public static int iApplicationIndex;
		public static short intPress;	// MsgBox result: 1 = OK, 2 = Cancel
		public static short iTimed_Out;	// -1 = serial port time-out
		/// <summary>
		/// MAXPOWER is not readonly, so changing it changes the width of every later Dec2Bin
		/// result.
		/// </summary>
		public static short MAXPOWER = 8;	// digits of Dec2Bin
		public static string strMDriveStat = "N/A";

		public static short iMM, iMMprev, iMMnew, iEM, iEMprev, iPY, iPYprev, iQD, iQDprev, iCE, iCEprev;
		public static short iCK, iCKprev, iDG, iDGprev, iES, iESprev, iDE, iDEprev;
		public static short iRC, iRCprev, iRCnew, iHC, iHCprev, iHCnew, iMSEL, iMSELprev, iMSELnew;
		public static short iVF, iVFprev, iFE, iFEprev, iFEnew, iFM, iFMprev, iFMnew, iCM, iCMprev, iCMnew;
		public static short iCI, iCIprev, iCInew, iID, iIDprev, iDD, iDDprev, iSD, iSDprev, iEA, iEAprev, iEAnew;
		public static short iIA, iIAprev, iSP, iSPprev, iWT, iWTprev, iAS, iASprev, iASnew, iEL, iELprev, iELnew;
		public static short iCB, iCBprev, iTQ, iTQprev, iAF, iAFprev, iAC, iACprev, iAD, iADprev, iAA, iAAprev, iAM, iAMprev;
		public static short iCA, iCAnew, iCA2, iCA2new, iCC, iCCnew;
		public static int intA, intAprev, intD, intDprev, intVI, intVIprev, intVM, intVMprev, intSL, intSLprev;
		public static int intSS, intSSprev, intLD, intLDprev, intLG, intLGprev, intMF, intMFprev, intBD, intBDprev;
		public static int intHT, intHTprev, intHTnew, intAO, intAOprev;
		public static ushort u16MT, u16MTprev, u16LT, u16LTprev;
		/// <summary>
		/// Only strMUprev gets an initializer; strDN, strDNprev and strMU start as null.
		/// </summary>
		public static string strDN, strDNprev, strMU, strMUprev = "0";

		/// <summary>
		/// Index 0 is empty, so indexes 1 to 4 line up with the 1 to 4 numbering of the mode flags.
		/// </summary>
		public static readonly string[] strAPPary = { "", "MDM - Step and direction", "MDO - Oscillator", "MDT - Autostep (encoder)", "MDV - Velocity" };
		public static readonly string[] strEMarray = { "0 - Echo all, prompt", "1 - No echo", "2 - Echo, no prompt", "3 - Replies queued", "4 - Queued, no echo" };
		/// <summary>
		/// Index 0 is empty, so the usable indexes are 1 to 5.
		/// </summary>
		public static readonly string[] strBDarray = { "", "4800", "9600", "19200", "38400", "115200" };
		/// <summary>
		/// Twenty entries with indexes 0 to 19; index 19 gives 256, the last value.
		/// </summary>
		public static readonly short[] iMSELarray = { 1, 2, 4, 5, 8, 10, 16, 25, 32, 50, 64, 100, 108, 125, 127, 128, 180, 200, 250, 256 };
		// Encoder lines: "<lines> <code>"
		public static readonly string[] strELarray = { "0 N", "100 A", "200 B", "250 C", "256 D", "400 E", "500 F", "512 G", "1000 H" };
		public static readonly string[] strCMarray = { "0 - Step/Direction", "1 - Quadrature", "2 - Up/Down" };
		public static readonly string[] strFMarray = { "0 - 50 nS", "1 - 150 nS", "2 - 200 nS", "3 - 300 nS", "4 - 500 nS", "5 - 900 nS", "6 - 1.6 uS", "7 - 3.0 uS" };
		public static readonly string[] strASarray = { "0 - Off", "1 - Stall detect", "2 - Stall fault", "3 - Autostep" };
		public static readonly string[] strCAarray = { "0 - None", "1 - Input 1", "2 - Input 2", "3 - Inputs 1 and 2" };
		public static readonly string[] strErrCodearray = { "No error", "Unknown command or parameter", "Value out of range", "Read-only parameter" };

		/// <summary>Binary text of v with MAXPOWER digits.</summary>
		public static string Dec2Bin(ref short v)
		{
			// Bits are prepended, so the lowest bit ends up rightmost.
			string s = "";
			// With v = 5 and MAXPOWER = 8 the string grows "1", "01", "101" and ends "00000101".
			// Bits above MAXPOWER are dropped, so 256 gives "00000000". The arithmetic shift keeps
			// the sign, so -1 gives "11111111". v is read but not changed.
			for (int i = 0; i < MAXPOWER; i++) s = ((v >> i) & 1) + s;
			return s;
		}
	}
}
