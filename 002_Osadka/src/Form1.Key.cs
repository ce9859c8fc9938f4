/*
 * Decides whether the copy is licensed by hashing several registry values, the program folder and
 * the startup drive's serial number, then comparing the result with a number saved in the file
 * pro. Timer2_Tick and yyy follow the same steps. Each builds a key path and value name by
 * shifting the character codes of stored strings, passes them to cmdGetValue_Click through
 * cboHKey, txtKey and txtSubkey, and reads the answer back from lblValue, so each answer must be
 * read before the next query is set up. A failing step leaves dsys1 at -1. Timer2_Tick also
 * registers a code held in dsys2, after which Timer4 hides kl.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Osadka
{
    // The key check that Command29 runs, in the form that ZENMETRO's balka holds it (Timer2_Tick,
    // Timer4_Tick, yyy, Timer10_Tick, cmdGetValue_Click, GetRegKeyValue, Text15_KeyPress).
    internal partial class Form1
    {
        /// <summary>
        /// Shared with the rest of the form: sys1 to sys4 and sys11 to sys44 hold the four registry
        /// parts of the last check, and dsys holds its hash.
        /// </summary>
        private string sys, sys1, sys2, sys3, sys4, sys11, sys22, sys33, sys44, shomedir;
        private double dsys, dsys1, dsys4, dsys44, dsys5, dsys55;
        private Scripting.FileSystemObject fso;
        private Scripting.Drive fdrv;

        // The predefined root handles &H80000000 to &H80000005, as signed 32-bit values.
        private const int HKEY_CLASSES_ROOT = -2147483648;
        private const int HKEY_CURRENT_CONFIG = -2147483643;
        private const int HKEY_CURRENT_USER = -2147483647;
        private const int HKEY_LOCAL_MACHINE = -2147483646;
        private const int HKEY_USERS = -2147483645;

        [DllImport("advapi32.dll", EntryPoint = "RegOpenKeyExA", CharSet = CharSet.Ansi)]
        private static extern int RegOpenKeyEx(int hKey, string lpSubKey, int ulOptions, int samDesired, ref int phkResult);
        [DllImport("advapi32.dll", EntryPoint = "RegQueryValueExA", CharSet = CharSet.Ansi)]
        private static extern long RegQueryValueEx(long hKey, string lpValueName, long lpReserved, long lpType, long lpData, long lpcbData);
        [DllImport("advapi32.dll")]
        private static extern int RegCloseKey(int hKey);

        // On Error GoTo ... Resume Next of the key code: a failing step marks the copy
        // unlicensed (dsys1 = -1), and the next step runs.
        private void ResumeNext(Action step)
        {
            // Nothing in the key code clears dsys1 inside a step. Only the resets at the top of
            // Timer2_Tick and yyy set it back to 0.
            try
            {
                step();
            }
            catch (Exception)
            {
                dsys1 = -1;
            }
        }

        private void Timer2_Tick(object eventSender, EventArgs eventArgs)
        {
            string sxk, ss1, ss2, ss3, sss, ss4;
            string sdir;
            short ii = 0;
            // The timer turns itself off, so one Enabled = true gives exactly one check.
            Timer2.Enabled = false;

            // Cleared first, so a failure from an earlier run does not carry over into this one.
            dsys1 = 0;
            sdir = "";
            sys9 = sys8;

            // Selecting item 0 puts the first root name into cboHKey's text before its characters
            // are shifted. cmdGetValue_Click then matches the shifted text against the five names.
            cboHKey.SelectedIndex = 0;

            sss = cboHKey.Text;
            for (ii = 1; ii <= Strings.Len(sss); ii++)
            {
                // Each character code is raised by 3, so a stored character with code 97 becomes
                // the character with code 100. The later loops do the same with steps of 1, 2, 4
                // and 5.
                sdir = sdir + Strings.Chr(Strings.Asc(Strings.Mid(sss, ii, 1)) + 3);
            }
            cboHKey.Text = sdir;

            sdir = "";
            sss = "plcqt^obYjf`olplcqYtfkaltp" + Strings.Chr(29) + "kqY`roobkqsbopflk";
            for (ii = 1; ii <= Strings.Len(sss); ii++)
            {
                sdir = sdir + Strings.Chr(Strings.Asc(Strings.Mid(sss, ii, 1)) + 3);
            }
            txtKey.Text = sdir;

            sdir = "";
            sss = "rxrsdlqnns";
            for (ii = 1; ii <= Strings.Len(sss); ii++)
            {
                sdir = sdir + Strings.Chr(Strings.Asc(Strings.Mid(sss, ii, 1)) + 1);
            }
            txtSubkey.Text = sdir;

            // The answer to each query is read from lblValue right after the call. When
            // cmdGetValue_Click finds no matching root, lblValue keeps the previous answer.
            cmdGetValue_Click();

            sxk = lblValue.Text;

            sdir = "";
            sss = "asppclrrwnc";
            for (ii = 1; ii <= Strings.Len(sss); ii++)
            {
                sdir = sdir + Strings.Chr(Strings.Asc(Strings.Mid(sss, ii, 1)) + 2);
            }
            txtSubkey.Text = sdir;

            cmdGetValue_Click();

            ss1 = lblValue.Text;

            sdir = "";
            sss = "lnk`q_pj]ia";
            for (ii = 1; ii <= Strings.Len(sss); ii++)
            {
                sdir = sdir + Strings.Chr(Strings.Asc(Strings.Mid(sss, ii, 1)) + 4);
            }
            txtSubkey.Text = sdir;

            cmdGetValue_Click();

            ss2 = lblValue.Text;

            sdir = "";
            // Chr(43) is '+', so this builds the same text that yyy writes literally.
            sss = @"c\m_r\m`W_`n^mdkodjiWntno`hW^`iom\gkmj^`nnjmW" + Strings.Chr(43);
            for (ii = 1; ii <= Strings.Len(sss); ii++)
            {
                sdir = sdir + Strings.Chr(Strings.Asc(Strings.Mid(sss, ii, 1)) + 5);
            }
            txtKey.Text = sdir;

            sdir = "";
            sss = "oqnbdrrnqm`ldrsqhmf";
            for (ii = 1; ii <= Strings.Len(sss); ii++)
            {
                sdir = sdir + Strings.Chr(Strings.Asc(Strings.Mid(sss, ii, 1)) + 1);
            }
            txtSubkey.Text = sdir;

            cmdGetValue_Click();

            ss3 = lblValue.Text;

            // From here, any error marks the copy unlicensed (dsys1 = -1) and execution continues
            // with the next step.
            sdir = sxk + "\\";
            sss = "fjm+aii";
            for (ii = 1; ii <= Strings.Len(sss); ii++)
            {
                sdir = sdir + Strings.Chr(Strings.Asc(Strings.Mid(sss, ii, 1)) + 3);
            }
            // The file is opened only to prove that it exists in the folder named by the first
            // registry value.
            ResumeNext(() => FileSystem.FileOpen(1, sdir, OpenMode.Input));
            ResumeNext(() => FileSystem.FileClose(1));

            // With ss2 "x" and ss1 "y", ss2 becomes "xyx".
            ss2 = ss2 + ss1 + ss2;

            ss3 = ss3 + sxk;

            dsys = 0;

            // The hash below is a plain sum of character codes, so reordering these parts leaves
            // dsys unchanged, while adding or dropping any character changes it.
            sys = sxk + ss1 + ss2 + ss3 + shomedir;

            // The serial number is added only for a drive-letter start path such as "C:\...". A
            // path like "\\server\..." fails the test, so the hash then leaves the serial out.
            if (Strings.Mid(Application.StartupPath, 2, 1) == ":")
            {
                ResumeNext(() => fdrv = fso.GetDrive(fso.GetDriveName(Strings.Left(Application.StartupPath, 2))));
            }

            if (Strings.Mid(Application.StartupPath, 2, 1) == ":")
            {
                ResumeNext(() => sys = sys + Conversion.Str(fdrv.SerialNumber));
            }

            sys1 = sxk;
            sys2 = ss1;
            sys3 = ss2;
            sys4 = ss3;

            // dsys is each character's code times 573552, summed. For "AB" that is (65 + 66) ×
            // 573552 = 75135312.
            for (ii = 1; ii <= Strings.Len(sys); ii++)
            {
                ss4 = Conversion.Str(Strings.Asc(Strings.Mid(sys, ii, 1)));
                dsys = dsys + Conversion.Val(ss4) * 573552;
            }

            sys11 = sxk;
            sys22 = ss1;
            sys33 = ss2;
            sys44 = ss3;

            // Str gives " 75135312" with a leading space for a positive number. Dropping the last
            // character and appending "0" yields 75135310, so the last digit is always zeroed.
            ss4 = Conversion.Str(dsys);
            ss4 = Strings.Left(ss4, Strings.Len(ss4) - 1);
            ss4 = ss4 + "0";
            dsys = Conversion.Val(ss4);

            // "pro" is a relative name, so it is looked up in the current directory, not
            // necessarily the program folder.
            ResumeNext(() => FileSystem.FileOpen(1, "pro", OpenMode.Input));
            ResumeNext(() => FileSystem.Input(1, ref ss));
            ResumeNext(() => FileSystem.FileClose(1));

            // ss is the same field that Command1 and Check3 fill with prompt replies. If pro can't
            // be read, the comparison uses the last reply left there.
            if (Conversion.Val(ss) != dsys)
            {
                dsys1 = -1;
            }

            if (dsys2 != 0)
            {
                if (dsys3 == 0)
                {
                    ii = 0;
                }
                if (dsys3 != 0)
                {
                    ResumeNext(() => ii = (short) Strings.Asc(Strings.Mid(sys3, (int) dsys3, 1)));
                }
            }

            if (dsys2 != 0)
            {
                // The code fits when dsys2 = 6 × (dsys + 172881.5). For dsys 75135310, dsys2 must
                // be 451849149.
                if (((dsys2 / 6) - 172881.5) == dsys)
                {
                    dsys2 = 0;
                    try
                    {
                        // Any old pro is removed first, so the new file holds only this hash.
                        FileSystem.Kill("pro");
                    }
                    catch (Exception)
                    {
                    }
                    try
                    {
                        FileSystem.FileOpen(1, "pro", OpenMode.Output);
                        FileSystem.WriteLine(1, Conversion.Str(dsys));
                        FileSystem.FileClose(1);
                    }
                    catch (Exception)
                    {
                        Interaction.MsgBox("Не могу зарегистрировать ключ !", MsgBoxStyle.Critical, "Ключ");
                        kl.Visible = true;
                        dsys2 = 0;
                        return;
                    }
                    try
                    {
                        FileSystem.Kill(sxk + "\\impimp.dll");
                    }
                    catch (Exception)
                    {
                    }
                    try
                    {
                        // shomedir may or may not end in a backslash, and both forms give the same
                        // source path.
                        if (Strings.Right(shomedir, 1) != "\\")
                        {
                            FileSystem.FileCopy(shomedir + "\\impimp1.dll", sxk + "\\impimp.dll");
                        }
                        else
                        {
                            FileSystem.FileCopy(shomedir + "impimp1.dll", sxk + "\\impimp.dll");
                        }
                    }
                    catch (Exception)
                    {
                        Interaction.MsgBox("Ошибка при регистрации DLL !", MsgBoxStyle.Critical, "Ключ");
                        kl.Visible = true;
                        dsys2 = 0;
                        return;
                    }

                    // Timer4 fires after its 100 ms interval and hides kl.
                    Timer4.Enabled = true;

                    kl.Visible = true;
                    return;
                }
            }

            // A code in dsys2 that did not fit is cleared, so it is not tested again on a later
            // run.
            if (dsys2 != 0)
            {
                dsys2 = 0;
                kl.Visible = true;
            }

            dsys4 = 4;
            dsys44 = 4;

            if (dsys1 == -1)
            {
                kl.Visible = true;
                return;
            }

            // kl ends visible on every exit of this method. Only Timer4 or a passing yyy hides it.
            kl.Visible = true;
        }

        private void Timer4_Tick(object eventSender, EventArgs eventArgs)
        {
            // Runs once per enabling, then copies sys8 into sys9 as the start of Timer2_Tick does.
            Timer4.Enabled = false;
            sys9 = sys8;
            kl.Visible = false;
        }

        private void yyy()
        {
            // Reset before the steps, as in Timer2_Tick.
            dsys1 = 0;
            string zz, zz1, zz2;
            string dd;
            string strg;
            short lk;
            strg = "";
            cboHKey.SelectedIndex = 0;
            zz = cboHKey.Text;
            for (lk = 1; lk <= Strings.Len(zz); lk++)
            {
                strg = strg + Strings.Chr(Strings.Asc(Strings.Mid(zz, lk, 1)) + 3);
            }
            cboHKey.Text = strg;
            sys9 = sys8;
            strg = "";
            // Chr(29) and ChrW(29) give the same character, so this builds the same key path as
            // Timer2_Tick.
            zz = "plcqt^obYjf`olplcqYtfkaltp" + Strings.ChrW(29) + "kqY`roobkqsbopflk";
            for (lk = 1; lk <= Strings.Len(zz); lk++)
            {
                strg = strg + Strings.Chr(Strings.Asc(Strings.Mid(zz, lk, 1)) + 3);
            }
            txtKey.Text = strg;

            strg = "";
            zz = "rxrsdlqnns";
            for (lk = 1; lk <= Strings.Len(zz); lk++)
            {
                strg = strg + Strings.Chr(Strings.Asc(Strings.Mid(zz, lk, 1)) + 1);
            }
            txtSubkey.Text = strg;

            cmdGetValue_Click();

            zz1 = lblValue.Text;

            strg = "";
            zz = "asppclrrwnc";
            for (lk = 1; lk <= Strings.Len(zz); lk++)
            {
                strg = strg + Strings.Chr(Strings.Asc(Strings.Mid(zz, lk, 1)) + 2);
            }
            txtSubkey.Text = strg;

            cmdGetValue_Click();

            zz2 = lblValue.Text;

            strg = "";
            zz = "lnk`q_pj]ia";
            for (lk = 1; lk <= Strings.Len(zz); lk++)
            {
                strg = strg + Strings.Chr(Strings.Asc(Strings.Mid(zz, lk, 1)) + 4);
            }
            txtSubkey.Text = strg;

            cmdGetValue_Click();
            string zz3;
            string zz4;

            zz3 = lblValue.Text;

            strg = "";
            zz = @"c\m_r\m`W_`n^mdkodjiWntno`hW^`iom\gkmj^`nnjmW+";
            for (lk = 1; lk <= Strings.Len(zz); lk++)
            {
                strg = strg + Strings.Chr(Strings.Asc(Strings.Mid(zz, lk, 1)) + 5);
            }
            txtKey.Text = strg;

            strg = "";
            zz = "oqnbdrrnqm`ldrsqhmf";
            for (lk = 1; lk <= Strings.Len(zz); lk++)
            {
                strg = strg + Strings.Chr(Strings.Asc(Strings.Mid(zz, lk, 1)) + 1);
            }
            txtSubkey.Text = strg;
            cmdGetValue_Click();

            zz4 = lblValue.Text;

            strg = zz1 + "\\";
            zz = "fjm+aii";
            for (lk = 1; lk <= Strings.Len(zz); lk++)
            {
                strg = strg + Strings.Chr(Strings.Asc(Strings.Mid(zz, lk, 1)) + 3);
            }

            // The file is opened only to prove it exists. On failure dsys1 is set to -1 and
            // execution continues.
            ResumeNext(() => FileSystem.FileOpen(1, strg, OpenMode.Input));
            ResumeNext(() => FileSystem.FileClose(1));

            // The parts are combined differently from Timer2_Tick. Here sys is zz2+zz1, then
            // zz3+zz4, then zz3 and zz4 again, then shomedir.
            zz1 = zz2 + zz1;
            zz2 = zz3 + zz4;
            dsys = 0;
            sys = zz1 + zz2 + zz3 + zz4 + shomedir;

            if (Strings.Mid(Application.StartupPath, 2, 1) == ":")
            {
                ResumeNext(() => fdrv = fso.GetDrive(fso.GetDriveName(Strings.Left(Application.StartupPath, 2))));
            }

            if (Strings.Mid(Application.StartupPath, 2, 1) == ":")
            {
                ResumeNext(() => sys = sys + Conversion.Str(fdrv.SerialNumber));
            }

            sys1 = zz1;
            sys2 = zz2;
            sys3 = zz3;
            sys4 = zz4;

            // The same sum of character codes times 573552 as in Timer2_Tick, with the last digit
            // zeroed below.
            for (lk = 1; lk <= Strings.Len(sys); lk++)
            {
                dd = Conversion.Str(Strings.Asc(Strings.Mid(sys, lk, 1)));
                dsys = dsys + Conversion.Val(dd) * (573552);
            }
            sys11 = zz1;
            sys22 = zz2;
            sys33 = zz3;
            sys44 = zz4;
            dd = Conversion.Str(dsys);
            dd = Strings.Left(dd, Strings.Len(dd) - 1);
            dd = dd + "0";
            dsys = Conversion.Val(dd);

            ResumeNext(() => FileSystem.FileOpen(1, "pro", OpenMode.Input));
            ResumeNext(() => FileSystem.Input(1, ref ss));
            ResumeNext(() => FileSystem.FileClose(1));

            // The licence holds only when the stored number plus 87264 equals dsys. For example,
            // dsys 75135310 needs the file to hold 75048046. A failed check sets dsys1 to -1, and
            // nothing here sets it back except the reset at the top.
            if (Conversion.Val(ss) + 87264 != dsys)
            {
                dsys1 = -1;
            }

            dsys5 = 5;
            dsys55 = 5;

            if (dsys1 == -1)
            {
                kl.Visible = true;
                return;
            }
            else
            {
                kl.Visible = false;
            }
        }

        // Each tick counts dott down by one, and the form is given back on the tick that finds it
        // at zero, so a start value of n takes n+1 ticks. Frame8, the key entry, stays hidden.
        private void Timer10_Tick(object eventSender, EventArgs eventArgs)
        {
            if (dott == 0)
            {
                Timer10.Enabled = false;
                kl.Text = "Ключ";
                Frame1.Enabled = true;
                Frame2.Enabled = true;
                Frame3.Enabled = true;
                Frame4.Enabled = true;
                Frame5.Enabled = true;
                mnufile.Visible = true;
                ef.Visible = true;
                opr.Visible = true;
                edwdfv.Visible = true;
                help_1.Visible = true;
                rgono.Visible = true;
                eiwoi.Visible = true;
                owehoiqw.Visible = true;
            }
            else
            {
                // With dott at 3 the caption is "Ключ...(ожидайте--->" followed by " 3)". The dash
                // count equals dott, and Str adds the leading space.
                kl.Text = "Ключ...(ожидайте" + new string('-', dott) + ">" + Conversion.Str(dott) + ")";
                dott = (short) (dott - 1);
            }
        }

        // balka's Timer5, restarted on each key, has no counterpart here.
        private void Text15_KeyPress(object eventSender, KeyPressEventArgs eventArgs)
        {
            short KeyAscii = (short) Strings.Asc(eventArgs.KeyChar);

            // Every key is appended to sys5, Backspace included, so sys6 can differ from the text
            // shown in Text15.
            sys5 = sys5 + Strings.Chr(KeyAscii);
            sys6 = sys5;
            eventArgs.KeyChar = Strings.Chr(KeyAscii);
            if (KeyAscii == 0)
            {
                eventArgs.Handled = true;
            }
        }

        private void cmdGetValue_Click()
        {
            try
            {
                // A text that matches none of the five names leaves lblValue untouched.
                switch (cboHKey.Text)
                {
                    case "HKEY_CLASSES_ROOT":
                        lblValue.Text = GetRegKeyValue(HKEY_CLASSES_ROOT, txtKey.Text, txtSubkey.Text);
                        break;
                    case "HKEY_CURRENT_CONFIG":
                        lblValue.Text = GetRegKeyValue(HKEY_CURRENT_CONFIG, txtKey.Text, txtSubkey.Text);
                        break;
                    case "HKEY_CURRENT_USER":
                        lblValue.Text = GetRegKeyValue(HKEY_CURRENT_USER, txtKey.Text, txtSubkey.Text);
                        break;
                    case "HKEY_LOCAL_MACHINE":
                        lblValue.Text = GetRegKeyValue(HKEY_LOCAL_MACHINE, txtKey.Text, txtSubkey.Text);
                        break;
                    case "HKEY_USERS":
                        lblValue.Text = GetRegKeyValue(HKEY_USERS, txtKey.Text, txtSubkey.Text);
                        break;
                }
            }
            catch (Exception)
            {
            }
        }

        // Returns null on any failure: an open failure returns at once, and a runtime error ends
        // the function.
        private string GetRegKeyValue(int root, string key_name, string subkey_name)
        {
            int key_handle = 0;
            int data_type = 0;
            string return_value;
            string value = null;
            try
            {
                // Access mask 1 asks only to query values. A failed open shows a message and
                // returns null.
                if (RegOpenKeyEx(root, key_name, 0, 1, ref key_handle) != 0)
                {
                    Interaction.MsgBox("Error opening key.");
                    return value;
                }

                // Get the value's length.
                int length_value = 0;
                if (RegQueryValueEx(key_handle, subkey_name, 0, data_type, 0, length_value) != 0)
                {
                    Interaction.MsgBox("Error getting subkey length.");
                }

                // Get the value.
                return_value = Strings.Space(length_value);
                if (RegQueryValueEx(key_handle, subkey_name, 0, data_type, Conversions.ToLong(return_value), length_value) != 0)
                {
                    Interaction.MsgBox("Error getting subkey value.");
                }
                else
                {
                    // The reported size includes the string terminator, so one character is
                    // dropped.
                    value = Strings.Left(return_value, Strings.Len(return_value) - 1);
                }

                // Close the key.
                if (RegCloseKey(key_handle) != 0)
                {
                    Interaction.MsgBox("Error closing key.");
                }
            }
            catch (Exception)
            {
            }
            // value stays null unless the value query succeeds.
            return value;
        }
    }
}
