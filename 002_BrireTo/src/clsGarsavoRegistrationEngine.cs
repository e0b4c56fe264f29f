/*
 * Checks a software registration stored on a removable drive whose volume label matches a fixed
 * name, or on a drive named in an encrypted .net file beside the application. Every stored line is
 * a key=value string encrypted with TripleDES, under a key and IV derived from fixed text, and
 * then Base64-encoded. RegisterSecurityDongle finds the drive and its volume serial number, then
 * writes seven encrypted lines to a .sec file there. CheckRegistration reads those lines back and
 * tests the dates, serial number and server path, showing a message box for each problem.
 * ReadRegistrationLineNumber and the module lookups run CheckRegistration before reading a single
 * line.
 */
using System;
using System.Windows.Forms;

using System.IO;
using System.Management;
using System.Security.Cryptography;
using System.Text;
using Microsoft.VisualBasic.CompilerServices;

namespace BrireTo
{
    /// <summary>
    /// Garsavo Security Dongle Engine
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class clsGarsavoRegistrationEngine
    {

        //*************************************
        //Encryption routine

        private string EncryptString(string psText)
        {

            try
            {

                TripleDESCryptoServiceProvider lpEncryptionObject;
                UnicodeEncoding lpCipherTextEncoder = new UnicodeEncoding();
                byte[] lpPlainText;
                MemoryStream lpDataStream;
                CryptoStream lpStreamWriter;
                byte[] lpKey, lpSalt;
                Rfc2898DeriveBytes lpDeriveBytes;

                lpEncryptionObject = new TripleDESCryptoServiceProvider();

                // UnicodeEncoding turns the text into UTF-16 bytes, so each ASCII character takes
                // two bytes before encryption.
                lpPlainText = lpCipherTextEncoder.GetBytes(psText);

                lpDataStream = new MemoryStream();

                //#################
                //KEY REPOSITORY
                lpSalt = Encoding.ASCII.GetBytes("SALT_PLACEHOLDER");
                //#################

                lpDeriveBytes = new Rfc2898DeriveBytes("PASSWORD_PLACEHOLDER", lpSalt);

                // Key and IV come from consecutive GetBytes calls on one Rfc2898DeriveBytes, so
                // the first 24 bytes become the key and the next 8 the IV; DecryptString must
                // request the same sizes in the same order to get matching values.
                lpKey = lpDeriveBytes.GetBytes(24);
                lpEncryptionObject.Key = lpKey;
                lpEncryptionObject.IV = lpDeriveBytes.GetBytes(8);

                lpStreamWriter = new CryptoStream(lpDataStream,
                                            lpEncryptionObject.CreateEncryptor(),
                                            CryptoStreamMode.Write);

                lpStreamWriter.Write(lpPlainText, 0, lpPlainText.Length);
                // FlushFinalBlock writes the padded last block; without it the memory stream would
                // lack the final cipher block and decryption would fail.
                lpStreamWriter.FlushFinalBlock();

                // Base64 keeps the cipher bytes on one text line, which lets the files be read
                // back with ReadLine.
                return Convert.ToBase64String(lpDataStream.ToArray());

            }
            catch (Exception)
            {
                throw;
            }

        }

        //*************************************
        //Decryption routine

        private string DecryptString(string psText)
        {

            try
            {

                TripleDESCryptoServiceProvider lpDecryptionObject = new TripleDESCryptoServiceProvider();
                UnicodeEncoding lpPlainTextEncoder = new UnicodeEncoding();
                string lpPlainTextString;
                byte[] lpCiphertext;
                MemoryStream lpDataStream, lpResultStream;
                CryptoStream lpStreamWriter;
                StreamReader lpStreamReader;
                byte[] lpKey, lpIV, lpSalt;
                Rfc2898DeriveBytes lpDeriveBytes;

                // Input must be Base64 produced by EncryptString; other text makes
                // FromBase64String throw, and the exception reaches the caller.
                lpCiphertext = Convert.FromBase64String(psText);

                lpResultStream = new MemoryStream();

                lpDataStream = new MemoryStream(lpCiphertext);

                //#################
                //KEY REPOSITORY
                lpSalt = Encoding.ASCII.GetBytes("SALT_PLACEHOLDER");
                //#################

                lpDeriveBytes = new Rfc2898DeriveBytes("PASSWORD_PLACEHOLDER", lpSalt);

                lpKey = lpDeriveBytes.GetBytes(24);
                lpDecryptionObject.Key = lpKey;
                lpIV = lpDeriveBytes.GetBytes(8);
                lpDecryptionObject.IV = lpIV;

                lpStreamWriter =
                    new CryptoStream(lpDataStream,
                                    lpDecryptionObject.CreateDecryptor(),
                                    CryptoStreamMode.Read);

                // The decrypted bytes pass through a StreamReader and then a StreamWriter, each
                // with its default encoding, and only the bytes the writer leaves in
                // lpResultStream are decoded as UTF-16 below.
                StreamWriter lpTestWriter = new StreamWriter(lpResultStream);

                lpStreamReader = new StreamReader(lpStreamWriter);

                lpTestWriter.Write(lpStreamReader.ReadToEnd());
                // Flush pushes the writer's buffer into lpResultStream, so ToArray below sees the
                // complete text.
                lpTestWriter.Flush();

                lpStreamWriter.Clear();

                lpDecryptionObject.Clear();

                lpPlainTextString = lpPlainTextEncoder.GetString(lpResultStream.ToArray());


                return lpPlainTextString;

            }
            catch (Exception)
            {
                throw;
            }

        }

        //Check if a security dongle is plugged in
        private bool NoDonglePluggedIn()
        {

            bool lpDongleFound = false;
            // DriveType 2 in Win32_LogicalDisk selects removable disks; a drive counts only when
            // its volume label equals the fixed label exactly.
            ManagementObjectSearcher lpSearcher = new ManagementObjectSearcher(
              "SELECT * FROM Win32_LogicalDisk WHERE DriveType = 2");
            foreach (ManagementObject queryObj in lpSearcher.Get())
            {
                string lpVolumeName;
                lpVolumeName = Convert.ToString(queryObj["VolumeName"]);

                if (lpVolumeName == "GARSAVOSD")
                {
                    lpDongleFound = true;
                }
            }

            // Returns true when no labelled drive was found, which callers treat as the cue to try
            // the network route.
            return !lpDongleFound;

        }

        //Get the network security dongle drive from the GarsavoSecurityDongle.net file

        private string SecurityDongleDrive()
        {

            string lpResult = "";

            StreamReader lpFile;
            string lpText;
            bool lpSDFoundFlag;
            ManagementObjectSearcher lpSearcher;
            string lpVolumeName, lpDrive;

            // Network mode applies only when no labelled removable drive is present and the .net
            // file exists in the application folder; the single & evaluates both checks, so the
            // WMI query always runs, and a plugged-in drive takes precedence over the file.
            if (NoDonglePluggedIn() & My.MyProject.Computer.FileSystem.FileExists(My.MyProject.Application.Info.DirectoryPath + "\\" + "GarsavoSecurityDongle.net"))
            {
                lpFile = new StreamReader(My.MyProject.Application.Info.DirectoryPath + "\\" + "GarsavoSecurityDongle.net");
                // Only the first line of the .net file is read and decrypted; its value after '='
                // is used as the drive path.
                lpText = lpFile.ReadLine();
                lpText = DecryptString(lpText);
                lpFile.Close();

                // Takes everything after the first '='. Example: "Modules=A;B" has '=' at index 7
                // and length 11, so Substring(8, 3) gives "A;B"; with no '=' IndexOf is -1 and the
                // whole string is returned.
                lpResult = lpText.Substring(lpText.IndexOf("=") + 1, lpText.Length - (lpText.IndexOf("=")) - 1);
            }
            else
            {
                lpSDFoundFlag = false;
                lpSearcher = new ManagementObjectSearcher(
                  "SELECT * FROM Win32_LogicalDisk WHERE DriveType = 2");
                // If several removable drives carry the label, the last one enumerated wins, since
                // lpResult is overwritten on each match.
                foreach (ManagementObject queryObj in lpSearcher.Get())
                {

                    lpVolumeName = Convert.ToString(queryObj["VolumeName"]);
                    lpDrive = Convert.ToString(queryObj["DeviceID"]);

                    if (lpVolumeName == "GARSAVOSD")
                    {
                        lpSDFoundFlag = true;
                        // DeviceID is the drive letter with its colon, such as "E:", to which
                        // callers append a backslash and a file name.
                        lpResult = lpDrive;
                    }
                }

                if (!lpSDFoundFlag)
                {
                    // Returns "" after the message; every caller checks for an empty result before
                    // using the drive.
                    MessageBox.Show("No Garsavo Security Dongle is plugged in to your computer.  (Error code 1)", "Garsavo Security Dongle");
                    lpResult = "";
                }
            }

            return lpResult;

        }

        //Get the registration serial number on the dongle

        public string SecurityDongleSerialNumber()
        {

            bool lpSDFoundFlag;
            string lpVolumeSerialNumber, lpVolumeName;
            string lpResult;

            lpSDFoundFlag = false;
            lpResult = "";

            ManagementObjectSearcher lpSearcher = new ManagementObjectSearcher(
              "SELECT * FROM Win32_LogicalDisk WHERE DriveType = 2");
            // Looks only at local removable drives, never at the .net file, so in network mode
            // with no drive attached this shows error 7 and returns "".
            foreach (ManagementObject queryObj in lpSearcher.Get())
            {

                lpVolumeName = Convert.ToString(queryObj["VolumeName"]);
                lpVolumeSerialNumber = Convert.ToString(queryObj["VolumeSerialNumber"]);

                if (lpVolumeName == "GARSAVOSD")
                {
                    lpSDFoundFlag = true;
                    // As in SecurityDongleDrive, the last matching drive's serial wins when
                    // several carry the label.
                    lpResult = lpVolumeSerialNumber;
                }
            }

            if (!lpSDFoundFlag)
            {
                MessageBox.Show("The dongle plugged in does not have a readable serial number.  (Error code 7)", "Garsavo Security Dongle");
                lpResult = "";
            }

            return lpResult;

        }

        //Register the security dongle
        public void RegisterSecurityDongle(string psStartDate, string psExpiryDate, string psRegisteredTo, string psModules, string psPathToServerDongle)
        {

            //Write to the security dongle (USB flash) the authentication information and seven registration lines
            //Line1: Seriel number of the dongle
            //Line2: Start date of registration
            //Line3: Expiry date of registration
            //Line4: Date that the dongle last validated the registration (for date tampering checks)
            //Line5: Registered to
            //Line6: A semi-colon separated list of registered modules
            //Line7: Path to the server dongle if registered as a client

            //If no start or expiry date was supplied then no registration can proceed
            if (!string.IsNullOrEmpty(psStartDate) && !string.IsNullOrEmpty(psExpiryDate))
            {

                // Both lookups may show their own messages; when either returns empty, nothing is
                // written and no further message appears here.
                string lpLocalDongleDrive = SecurityDongleDrive();
                string lpLocalDongleSerialNumber;

                lpLocalDongleSerialNumber = SecurityDongleSerialNumber();

                if (!string.IsNullOrEmpty(lpLocalDongleDrive) && !string.IsNullOrEmpty(lpLocalDongleSerialNumber))
                {

                    StreamWriter lpWriter = new StreamWriter(lpLocalDongleDrive + "\\" + "GarsavoSecurityDongle.sec");
                    lpWriter.WriteLine(EncryptString("VolumeSerialNumber=" + lpLocalDongleSerialNumber));
                    lpWriter.WriteLine(EncryptString("StartDate=" + psStartDate));
                    lpWriter.WriteLine(EncryptString("ExpiryDate=" + psExpiryDate));
                    // Today's date is formatted by Conversions.ToString and later parsed by
                    // Conversions.ToDate in CheckRegistration, so reading it back relies on a
                    // compatible culture date format.
                    lpWriter.WriteLine(EncryptString("LastAccessDate=" + Conversions.ToString(DateTime.Today)));
                    lpWriter.WriteLine(EncryptString("RegisteredTo=" + psRegisteredTo));
                    lpWriter.WriteLine(EncryptString("Modules=" + psModules));
                    // CheckRegistration compares this value as plain text with the drive from the
                    // .net file, so it must match that value character for character.
                    lpWriter.WriteLine(EncryptString("PathToServerDongle=" + psPathToServerDongle));
                    lpWriter.Close();

                    MessageBox.Show("The Garsavo Security Dongle was successfully registered.", "Garsavo Security Dongle");

                }

            }
            else
            {
                MessageBox.Show("No start date / expiry date was specified, cannot register the security dongle.", "Garsavo Security Dongle");
            }

        }

        //LookupRegistrationModule
        public bool CheckRegisteredModule(ref string psModule)
        {

            int lpLineNumber = 6;
            string lpRegistrationString = this.ReadRegistrationLineNumber(ref lpLineNumber);

            // This is a substring match, not a list lookup: with modules "Sales;Stock", a psModule
            // of "Sal" also returns true, and an empty psModule matches even when the registration
            // check fails and the line comes back "".
            if (lpRegistrationString.IndexOf(psModule) >= 0)
            {
                return true;
            }
            else
            {
                return false;
            }

        }

        //GetRegisteredModules
        public string GetRegisteredModules()
        {

            // Returns "" when the registration check fails or the file cannot be read.
            int lpLineNumber = 6;
            return this.ReadRegistrationLineNumber(ref lpLineNumber);

        }

        //Read line in file in server dongle
        public string ReadRegistrationLineNumber(ref int piLineNumber)
        {

            string lpResult = "";

            // Full validation runs first, reading and decrypting the whole .sec file and possibly
            // showing message boxes; the file is then read a second time below.
            if (CheckRegistration())
            {
                try
                {
                    string lpLocalDongleDrive = SecurityDongleDrive();

                    if (!string.IsNullOrEmpty(lpLocalDongleDrive))
                    {

                        if (My.MyProject.Computer.FileSystem.FileExists(lpLocalDongleDrive + "\\" + "GarsavoSecurityDongle.sec"))
                        {

                            StreamReader lpReader = new StreamReader(lpLocalDongleDrive + "\\" + "GarsavoSecurityDongle.sec");
                            int lpCounter;
                            string lpText;

                            lpCounter = 0;

                            lpText = lpReader.ReadLine();
                            // Counting starts at 1 and stops at the first empty line or end of
                            // file; a line number of 0, below 0, or past the last line leaves the
                            // result "".
                            while (!string.IsNullOrEmpty(lpText))
                            {
                                lpCounter = lpCounter + 1;
                                lpText = DecryptString(lpText);
                                // Lines after the wanted one are still decrypted; an exception
                                // from any of them is shown by the catch below, and whatever
                                // lpResult holds by then is still returned.
                                if (lpCounter == piLineNumber)
                                {
                                    lpResult = lpText.Substring(lpText.IndexOf("=") + 1, lpText.Length - (lpText.IndexOf("=")) - 1);
                                }
                                lpText = lpReader.ReadLine();
                            }

                            lpReader.Close();

                        }

                    }
                }
                catch (Exception ex)
                {
                    MessageBox.Show("An unexpected error occurred during the authentication of the Garsavo Security Dongle.  The following error was returned: " + ex.Message);
                }
            }

            return lpResult;

        }

        //Check if the dongle registration is valid
        public bool CheckRegistration()
        {

            bool lpResult = false;
            // A date whose line is missing stays DateTime.MinValue, which never fails the
            // last-access or start check, while a missing expiry date counts as expired.
            DateTime lpStartDate = default(DateTime), lpExpiryDate = default(DateTime), lpDate = default(DateTime);

            try
            {
                bool lpRegistrationValidFlag = true;
                string lpSerialNumber, lpLocalDongleDrive;
                StreamReader lpFile;
                int lpLineCounter;
                string lpText;

                lpLocalDongleDrive = SecurityDongleDrive();

                if (!string.IsNullOrEmpty(lpLocalDongleDrive))
                {

                    if (My.MyProject.Computer.FileSystem.FileExists(lpLocalDongleDrive + "\\" + "GarsavoSecurityDongle.sec"))
                    {

                        lpFile = new StreamReader(lpLocalDongleDrive + "\\" + "GarsavoSecurityDongle.sec");
                        lpSerialNumber = "";

                        lpLineCounter = 0;

                        lpText = lpFile.ReadLine();
                        while (!string.IsNullOrEmpty(lpText))
                        {
                            lpLineCounter = lpLineCounter + 1;
                            lpText = DecryptString(lpText);
                            switch (lpLineCounter)
                            {
                                case 1:
                                    lpSerialNumber = lpText.Substring(lpText.IndexOf("=") + 1, lpText.Length - (lpText.IndexOf("=")) - 1);
                                    break;
                                case 2:
                                    // Conversions.ToDate throws on text it cannot parse; the catch
                                    // below then shows the error and the method returns false.
                                    lpStartDate = Conversions.ToDate(lpText.Substring(lpText.IndexOf("=") + 1, lpText.Length - (lpText.IndexOf("=")) - 1));
                                    break;
                                case 3:
                                    lpExpiryDate = Conversions.ToDate(lpText.Substring(lpText.IndexOf("=") + 1, lpText.Length - (lpText.IndexOf("=")) - 1));
                                    break;
                                case 4:
                                    lpDate = Conversions.ToDate(lpText.Substring(lpText.IndexOf("=") + 1, lpText.Length - (lpText.IndexOf("=")) - 1));
                                    break;
                                case 7:

                                    if (NoDonglePluggedIn() & My.MyProject.Computer.FileSystem.FileExists(My.MyProject.Application.Info.DirectoryPath + "\\" + "GarsavoSecurityDongle.net"))
                                    {
                                        string lpPathToServerDongle = lpText.Substring(lpText.IndexOf("=") + 1, lpText.Length - (lpText.IndexOf("=")) - 1);

                                        if (lpPathToServerDongle != lpLocalDongleDrive)
                                        {
                                            MessageBox.Show("The path to the server dongle is not valid. (Error code 8)", "Garsavo Security Dongle");
                                            return false;
                                        }

                                    }
                                    break;
                            }

                            lpText = lpFile.ReadLine();
                        }

                        lpFile.Close();

                        // A last access date later than today means the clock is now behind the
                        // date recorded at registration; this check runs before the start and
                        // expiry checks.
                        if (DateTime.Compare(lpDate, System.DateTime.Today) > 0)
                        {
                            lpRegistrationValidFlag = false;
                            MessageBox.Show("The system date on this computer has changed.  Please reset your time or contact Garsavo for assistance. (Error code 3)", "Garsavo Security Dongle");

                        }
                        else if (DateTime.Compare(lpStartDate, System.DateTime.Today) > 0)
                        {
                            lpRegistrationValidFlag = false;
                            MessageBox.Show("Your Garsavo Security Dongle registration only starts on " + lpStartDate.Date.ToString() + ".  (Error code 4)", "Garsavo Security Dongle");
                        }
                        else
                        {

                            DateTime lpPreExpiryDate;
                            lpPreExpiryDate = lpExpiryDate;
                            // Warning window: with an expiry date ten days from today,
                            // lpPreExpiryDate fell four days ago, so the notice appears; it also
                            // appears after expiry, just before the expired message.
                            lpPreExpiryDate = lpPreExpiryDate.AddDays(-14);

                            //Determine if a warning should be shown
                            if (DateTime.Compare(DateTime.Today, lpPreExpiryDate) >= 0)
                            {
                                MessageBox.Show("Your Garsavo Security Dongle will expire on " + lpExpiryDate.Date.ToString() + ".", "Garsavo Security Dongle");

                            }

                            //Determine if the registration has expired
                            if (DateTime.Compare(lpExpiryDate, System.DateTime.Today) < 0)
                            {
                                // The expiry day itself still passes, since only expiry dates
                                // earlier than today fail.
                                lpRegistrationValidFlag = false;
                                MessageBox.Show("Your Garsavo Security Dongle has expired, please contact Garsavo for assistance.  (Error code 5)", "Garsavo Security Dongle");

                            }
                            else if (!My.MyProject.Computer.FileSystem.FileExists(My.MyProject.Application.Info.DirectoryPath + "\\" + "GarsavoSecurityDongle.net"))
                            {
                                //Determine if the data on the dongle was tampered with by comparing the dongle serial number with the registered one
                                if (SecurityDongleSerialNumber() != lpSerialNumber)
                                {
                                    lpRegistrationValidFlag = false;
                                    MessageBox.Show("The dongle plugged in does not match the registered one.  Please contact Garsavo for assistance.  (Error code 6)", "Garsavo Security Dongle");

                                }

                            }

                        }
                    }
                    else
                    {
                        lpRegistrationValidFlag = false;
                        MessageBox.Show("The dongle plugged in is not registered, please contact Garsavo for assistance.  (Error code 2)", "Garsavo Security Dongle");
                    }
                }
                else
                {
                    // In the local case SecurityDongleDrive has already shown error 1 before
                    // returning empty; the contact notice below still follows.
                    lpRegistrationValidFlag = false;
                }

                if (!lpRegistrationValidFlag)
                {
                    MessageBox.Show("Contact Garsavo on +00 (0) 00 000 0000, or email support@dongle-support.example for assistance with the registration of your Garsavo software.", "Garsavo Security Dongle");
                }

                lpResult = lpRegistrationValidFlag;

            }
            catch (Exception ex)
            {
                MessageBox.Show("An unexpected error occurred during the authentication of the Garsavo Security Dongle.  The following error was returned: " + ex.Message);
            }

            // When an exception was caught, lpResult keeps its initial false, so any read, decrypt
            // or parse error counts as an invalid registration.
            return lpResult;

        }

    }
}
