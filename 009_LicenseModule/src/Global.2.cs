/*
 * Provides shared static settings plus helpers for licence data files: reading and updating XML
 * attributes, fetching machine identifiers through WMI, checking e-mail text, listing states and
 * cities, and appending to an error log. Files whose path contains "info" are stored on disk as
 * Base64 text between two 7-character markers. A reader calls DecryptData to turn the file back
 * into plain XML in place, works on it, then calls EncryptData to wrap it again. DecryptData first
 * calls RestoreProductInfo. If unwrapping fails, it copies the ".bkp" file written by
 * TakeBackupofProductInfo over the damaged one. Every catch block reports through WriteLog, so
 * WriteLog catches its own failures and sends them to Trace.
 */
namespace LicenseModule
{
    using LogicNP.CryptoLicensing;
    using Newtonsoft.Json;
    using System;
    using System.Data;
    using System.Diagnostics;
    using System.Drawing;
    using System.IO;
    using System.Management;
    using System.Net;
    using System.Net.NetworkInformation;
    using System.Security.Cryptography;
    using System.Text;
    using System.Text.RegularExpressions;
    using System.Threading;
    using System.Windows.Forms;
    using System.Xml;

    public class Global
    {
        /// <summary>
        /// DES key bytes for Decrypt, replaced on each call from the key string that is passed in.
        /// </summary>
        private byte[] key = new byte[0];
        /// <summary>
        /// Fixed 8-byte IV used by both Encrypt and Decrypt, matching the DES block size.
        /// </summary>
        private byte[] IV = new byte[] { 18, 0x34, 0x56, 120, 0x90, 0xab, 0xcd, 0xef };
        /// <summary>
        /// Folder that holds ActivationErrLog.txt; WriteLog creates it when the log file is absent.
        /// </summary>
        public static string TempPath = @"C:\Temp";
        public static string ApplicationDirectoryPath = "";
        public static string strUserInformationPath = "";
        /// <summary>
        /// Path compared against in GetInfoNodeOtherInfoXML to decide whether to take a backup, and
        /// the copy target in RestoreProductInfo; while it stays empty no backup or restore
        /// happens.
        /// </summary>
        public static string strProductInfoPath = "";
        public static string ProdId = "8663";
        public static string sProductName = "Valrelix's e-TDS Returns";
        /// <summary>
        /// Backup file that RestoreProductInfo copies from; File.Exists is false for an empty path,
        /// so nothing is restored until this is set.
        /// </summary>
        public static string strProductInfoBkp = "";
        public static bool UpdateRgstrnDetailsOnWeb = false;
        public static string myComputerName = "";
        public static string KeyToSurunder = "";
        public static Color Panel1 = Color.Blue;
        public static Color Panel2 = Color.LightBlue;
        public static Color pnlCDKeyBackColor = Color.CadetBlue;
        public static bool bDemoUser = false;
        public static int MultiUserCount = 1;
        public static bool IsForceToDemo = false;
        public static string webUsrID;
        public const int NoExpirationValue = 25591;
        public static string ApisUrl = "https://liveapi.example/offlineproductsbackend/api/v1/offlineProducts/";

        /// <summary>
        /// Returns the trimmed value of attribute nodename from the first matching node under the
        /// XPath nodeStarting, or "" when nothing matches or any step throws. For paths containing
        /// "CDKeyAttributes", only nodes whose Status is "Activated", "Active" or "Not Active"
        /// count, and the flag test is skipped. A matching node without the attribute therefore
        /// throws to the outer catch, and the method returns "".
        /// </summary>
        public static string GetInfoNodeOtherInfoXML(string sFilename, string nodeStarting, string nodename)
        {
            try
            {
                // Clears read-only and similar attributes so the unwrap and later saves can
                // overwrite the file.
                File.SetAttributes(sFilename, FileAttributes.Normal);
                XmlDocument document2 = new XmlDocument();
                string innerXml = "";
                string xmlFile = sFilename;
                // The file is unwrapped in place, loaded, then wrapped again, so the in-memory
                // document is plain while the disk copy is wrapped.
                DecryptData(sFilename);
                document2 = new XmlDocument();
                document2.Load(xmlFile);
                EncryptData(sFilename);
                XmlNodeList list = document2.SelectNodes(nodeStarting);
                foreach (XmlNode node in list)
                {
                    bool flag = false;
                    // Probes for the attribute: a missing one makes the indexer return null, the
                    // Name access throws, and flag stays false after Error0024 is logged.
                    try
                    {
                        string name = node.Attributes[nodename].Name;
                        flag = true;
                    }
                    catch (Exception exception5)
                    {
                        WriteLog("Error0024 = " + exception5.Message.ToString(), "");
                    }
                    // Status is read without a null check, so a CDKeyAttributes node with no
                    // Status attribute also ends in the outer catch.
                    if (nodeStarting.Contains("CDKeyAttributes"))
                    {
                        if ((node.Attributes["Status"].Value.Trim() == "Activated") || (node.Attributes["Status"].Value.Trim() == "Active") || (node.Attributes["Status"].Value.Trim() == "Not Active"))
                        {
                            if (node.Attributes[nodename].Name == nodename)
                            {
                                innerXml = node.Attributes[nodename].InnerXml.ToString().Trim();
                                break;
                            }
                        }
                    }
                    else if (flag && (node.Attributes[nodename].Name == nodename))
                    {
                        innerXml = node.Attributes[nodename].InnerXml.ToString().Trim();
                        break;
                    }
                }
                // The backup copies the wrapped file, because EncryptData already ran above.
                if (sFilename == strProductInfoPath)
                {
                    TakeBackupofProductInfo(strProductInfoPath);
                }
                // Writes the loaded document back as plain XML over the file that was just
                // wrapped.
                document2.Save(sFilename);
                return innerXml;
            }
            catch (Exception exception2)
            {
                // The log line is built from a fresh StackFrame of this method, not from the
                // exception's trace; frame2 is not used.
                StackTrace trace = new StackTrace(exception2, true);
                StackFrame frame = new StackFrame();
                StackFrame frame2 = trace.GetFrame(2);
                string[] textArray1 = new string[] { "Error0006 = ", exception2.Message.ToString(), " : Methodname = ", frame.GetMethod().Name.ToString(), " : Linenumber = ", frame.GetFileLineNumber().ToString() };
                WriteLog(string.Concat(textArray1), "");
                return "";
            }
        }

        /// <summary>
        /// With strRqrd "name", returns every state name in the order of the embedded list.
        /// Otherwise it returns the comma-split cities of the state with that exact name, for
        /// example "Goa" gives {"North Goa","South Goa"}, or null if no state matches.
        /// </summary>
        public static string[] GetStateNCities(string strRqrd)
        {
            // Embedded state list: each state element carries a comma-separated cities attribute.
            string s = "<root><state name=\"Andaman and Nicobar\" cities=\"North and Middle Andaman,South Andaman,Nicobar\" /><state name=\"Andhra Pradesh\" cities=\"Adilabad,Anantapur,Chittoor,East Godavari,Guntur,Hyderabad,Kadapa,Karimnagar,Khammam,Krishna,Kurnool,Mahbubnagar,Medak,Nalgonda,Nellore,Nizamabad,Prakasam,Rangareddi,Srikakulam,Vishakhapatnam,Vizianagaram,Warangal,West Godavari\" /><state name=\"Arunachal Pradesh\" cities=\"Anjaw,Changlang,East Kameng,Lohit,Lower Subansiri,Papum Pare,Tirap,Dibang Valley,Upper Subansiri,West Kameng\"/><state name=\"Assam\" cities=\"Barpeta,Bongaigaon,Cachar,Darrang,Dhemaji,Dhubri,Dibrugarh,Goalpara,Golaghat,Guwahati,Hailakandi,Jorhat,Karbi Anglong,Karimganj,Kokrajhar,Lakhimpur,Marigaon,Nagaon,Nalbari,North Cachar Hills,Sibsagar,Sonitpur,Tinsukia\"/><state name=\"Bihar\" cities=\"Araria,Aurangabad,Banka,Begusarai,Bhagalpur,Bhojpur,Buxar,Darbhanga,Purba Champaran,Gaya,Gopalganj,Jamui,Jehanabad,Khagaria,Kishanganj,Kaimur,Katihar,Lakhisarai,Madhubani,Munger,Madhepura,Muzaffarpur,Nalanda,Nawada,Patna,Purnia,Rohtas,Saharsa,Samastipur,Sheohar,Sheikhpura,Saran,Sitamarhi,Supaul,Siwan,Vaishali,Pashchim Champaran\" /><state name=\"Chandigarh\" cities=\"Chandigarh\" /><state name=\"Chhattisgarh\" cities=\"Bastar,Bilaspur,Dantewada,Dhamtari,Durg,Jashpur,Janjgir-Champa,Korba,Koriya,Kanker,Kawardha,Mahasamund,Raigarh,Rajnandgaon,Raipur,Surguja\" /><state name=\"Dadra and Nagar Haveli\" cities=\"Dadra and Nagar Haveli\" /><state name=\"Daman and Diu\" cities=\"Diu,Daman\" /><state name=\"Delhi\" cities=\"Central Delhi,East Delhi,New Delhi,North Delhi,North East Delhi,North West Delhi,South Delhi,South West Delhi,West Delhi\" /><state name=\"Goa\" cities=\"North Goa,South Goa\" /><state name=\"Gujarat\" cities=\"Ahmedabad,Amreli District,Anand,Banaskantha,Bharuch,Bhavnagar,Dahod,The Dangs,Gandhinagar,Jamnagar,Junagadh,Kutch,Kheda,Mehsana,Narmada,Navsari,Patan,Panchmahal,Porbandar,Rajkot,Sabarkantha,Surendranagar,Surat,Vadodara,Valsad\" /><state name=\"Haryana\" cities=\"Ambala,Bhiwani,Faridabad,Fatehabad,Gurgaon,Hissar,Jhajjar,Jind,Karnal,Kaithal,Kurukshetra,Mahendragarh,Mewat,Panchkula,Panipat,Rewari,Rohtak,Sirsa,Sonepat,Yamuna Nagar,Palwal\" /><state name=\"Himachal Pradesh\" cities=\"Bilaspur,Chamba,Hamirpur,Kangra,Kinnaur,Kulu,Lahaul and Spiti,Mandi,Shimla,Sirmaur,Solan,Una\" /><state name=\"Jammu and Kashmir\" cities=\"Anantnag,Badgam,Bandipore,Baramula,Doda,Jammu,Kargil,Kathua,Kupwara,Leh,Poonch,Pulwama,Rajauri,Srinagar,Samba,Udhampur\" /><state name=\"Jharkhand\" cities=\"Bokaro,Chatra,Deoghar,Dhanbad,Dumka,Purba Singhbhum,Garhwa,Giridih,Godda,Gumla,Hazaribagh,Koderma,Lohardaga,Pakur,Palamu,Ranchi,Sahibganj,Seraikela and Kharsawan,Pashchim Singhbhum,Ramgarh\" /><state name=\"Karnataka\" cities=\"Bidar,Belgaum,Bijapur,Bagalkot,Bellary,Bangalore Rural District,Bangalore Urban District,Chamarajnagar,Chikmagalur,Chitradurga,Davanagere,Dharwad,Dakshina Kannada,Gadag,Gulbarga,Hassan,Haveri District,Kodagu,Kolar,Koppal,Mandya,Mysore,Raichur,Shimoga,Tumkur,Udupi,Uttara Kannada,Ramanagara,Chikballapur,Yadagiri\" /><state name=\"Kerala\" cities=\"Alappuzha,Ernakulam,Idukki,Kollam,Kannur,Kasaragod,Kottayam,Kozhikode,Malappuram,Palakkad,Pathanamthitta,Thrissur,Thiruvananthapuram,Wayanad\" /><state name=\"Lakshadweep\" cities=\"Lakshadweep\" /><state name=\"Madhya Pradesh\" cities=\"Alirajpur,Anuppur,Ashok Nagar,Balaghat,Barwani,Betul,Bhind,Bhopal,Burhanpur,Chhatarpur,Chhindwara,Damoh,Datia,Dewas,Dhar,Dindori,Guna,Gwalior,Harda,Hoshangabad,Indore,Jabalpur,Jhabua,Katni,Khandwa,Khargone,Mandla,Mandsaur,Morena,Narsinghpur,Neemuch,Panna,Rewa,Rajgarh,Ratlam,Raisen,Sagar,Satna,Sehore,Seoni,Shahdol,Shajapur,Sheopur,Shivpuri,Sidhi,Singrauli,Tikamgarh,Ujjain,Umaria,Vidisha\" /><state name=\"Maharashtra\" cities=\"Ahmednagar,Akola,Amrawati,Aurangabad,Bhandara,Beed,Buldhana,Chandrapur,Dhule,Gadchiroli,Gondiya,Hingoli,Jalgaon,Jalna,Kolhapur,Latur,Mumbai City,Mumbai suburban,Nandurbar,Nanded,Nagpur,Nashik,Osmanabad,Parbhani,Pune,Raigad,Ratnagiri,Sindhudurg,Sangli,Solapur,Satara,Thane,Wardha,Washim,Yavatmal\" /><state name=\"Manipur\" cities=\"Bishnupur,Churachandpur,Chandel,Imphal East,Senapati,Tamenglong,Thoubal,Ukhrul,Imphal West\" /><state name=\"Meghalaya\" cities=\"East Garo Hills,East Khasi Hills,Jaintia Hills,Ri-Bhoi,South Garo Hills,West Garo Hills,West Khasi Hills\" /><state name=\"Mizoram\" cities=\"Aizawl,Champhai,Kolasib,Lawngtlai,Lunglei,Mamit,Saiha,Serchhip\" /><state name=\"Nagaland\" cities=\"Dimapur,Kohima,Mokokchung,Mon,Phek,Tuensang,Wokha,Zunheboto\" /><state name=\"Orissa\" cities=\"Angul,Boudh,Bhadrak,Bolangir,Bargarh,Baleswar,Cuttack,Debagarh,Dhenkanal,Ganjam,Gajapati,Jharsuguda,Jajapur,Jagatsinghpur,Khordha,Kendujhar,Kalahandi,Kandhamal,Koraput,Kendrapara,Malkangiri,Mayurbhanj,Nabarangpur,Nuapada,Nayagarh,Puri,Rayagada,Sambalpur,Subarnapur,Sundargarh\" /><state name=\"Puducherry\" cities=\"Karaikal,Mahe,Puducherry,Yanam\" /><state name=\"Punjab\" cities=\"Amritsar,Bathinda,Firozpur,Faridkot,Fatehgarh Sahib,Gurdaspur,Hoshiarpur,Jalandhar,Kapurthala,Ludhiana,Mansa,Moga,Mukatsar,Nawan Shehar,Patiala,Rupnagar,Sangrur\" /><state name=\"Rajasthan\" cities=\"Ajmer,Alwar,Bikaner,Barmer,Banswara,Bharatpur,Baran,Bundi,Bhilwara,Churu,Chittorgarh,Dausa,Dholpur,Dungapur,Ganganagar,Hanumangarh,Juhnjhunun,Jalore,Jodhpur,Jaipur,Jaisalmer,Jhalawar,Karauli,Kota,Nagaur,Pali,Pratapgarh,Rajsamand,Sikar,Sawai Madhopur,Sirohi,Tonk,Udaipur\" /><state name=\"Sikkim\" cities=\"East Sikkim,North Sikkim,South Sikkim,West Sikkim\" /><state name=\"Tamil Nadu\" cities=\"Ariyalur,Chennai,Coimbatore,Cuddalore,Dharmapuri,Dindigul,Erode,Kanchipuram,Kanyakumari,Karur,Madurai,Nagapattinam,The Nilgiris,Namakkal,Perambalur,Pudukkottai,Ramanathapuram,Salem,Sivagangai,Tiruppur,Tiruchirappalli,Theni,Tirunelveli,Thanjavur,Thoothukudi,Thiruvallur,Thiruvarur,Tiruvannamalai,Vellore,Villupuram\" /><state name=\"Tripura\" cities=\"Dhalai,North Tripura,South Tripura,West Tripura\" /><state name=\"Uttarakhand\" cities=\"Almora,Bageshwar,Chamoli,Champawat,Dehradun,Haridwar,Nainital,Pauri Garhwal,Pithoragharh,Rudraprayag,Tehri Garhwal,Udham Singh Nagar,Uttarkashi\" /><state name=\"Uttar Pradesh\" cities=\"Agra,Allahabad,Aligarh,Ambedkar Nagar,Auraiya,Azamgarh,Barabanki,Badaun,Bagpat,Bahraich,Bijnor,Ballia,Banda,Balrampur,Bareilly,Basti,Bulandshahr,Chandauli,Chitrakoot,Deoria,Etah,Kanshiram Nagar,Etawah,Firozabad,Farrukhabad,Fatehpur,Faizabad,Gautam Buddha Nagar,Gonda,Ghazipur,Gorkakhpur,Ghaziabad,Hamirpur,Hardoi,Mahamaya Nagar,Jhansi,Jalaun,Jyotiba Phule Nagar,Jaunpur District,Kanpur Dehat,Kannauj,Kanpur Nagar,Kaushambi,Kushinagar,Lalitpur,Lakhimpur Kheri,Lucknow,Mau,Meerut,Maharajganj,Mahoba,Mirzapur,Moradabad,Mainpuri,Mathura,Muzaffarnagar,Noida,Pilibhit,Pratapgarh,Rampur,Rae Bareli,Saharanpur,Sitapur,Shahjahanpur,Sant Kabir Nagar,Siddharthnagar,Sonbhadra,Sant Ravidas Nagar,Sultanpur,Shravasti,Unnao,Varanasi\" /><state name=\"West Bengal\" cities=\"Birbhum,Bankura,Bardhaman,Darjeeling,Dakshin Dinajpur,Hooghly,Howrah,Jalpaiguri,Cooch Behar,Kolkata,Malda,Midnapore,Murshidabad,Nadia,North 24 Parganas,South 24 Parganas,Purulia,Uttar Dinajpur\" /><state name=\"Telangana\" cities=\"Adilabad,Karimnagar,Khammam,Mahabubnagar,Miryalaguda,Nalgonda,Nizamabad,Ramagundam,Siddipet,Suryapet,Warangal\" /></root>";
            XmlDocument document2 = new XmlDocument();
            XmlDocumentFragment fragment = document2.CreateDocumentFragment();
            fragment.InnerXml = s;
            XmlNode documentElement = document2.DocumentElement;
            document2.AppendChild(fragment);
            if (strRqrd == "name")
            {
                XmlNodeList list3 = document2.SelectNodes("//root/state");
                string str2 = "";
                XmlNodeList list2 = list3;
                int index = 0;
                int count = list2.Count;
                while (index < count)
                {
                    XmlNode node2 = list2.Item(index);
                    str2 = str2 + node2.Attributes["name"].Value.ToString().Trim() + ",";
                    index++;
                }
                // Drops the trailing comma that the loop adds after each name before splitting.
                str2 = str2.Substring(0, str2.Length - 1);
                return str2.Split(new char[] { ',' });
            }
            // The name is pasted into the XPath unescaped, so a name containing an apostrophe
            // produces an invalid expression, and the exception is not caught here.
            XmlNodeList list4 = document2.SelectNodes("//root/state[@name='" + strRqrd + "']");
            XmlNodeList list = list4;
            int index2 = 0;
            int num3 = list.Count;
            // Only the first matching state is used; index2 is always 0.
            if (0 < num3)
            {
                XmlNode node = list.Item(index2);
                return node.Attributes["cities"].InnerText.ToString().Split(new char[] { ',' });
            }
            return null;
        }

        /// <summary>
        /// Copies the given ".xml" file to the same path with ".bkp" in place of ".xml",
        /// overwriting any earlier backup, and does nothing if the source is missing. If the name
        /// has no ".xml", both paths are the same, the copy throws, and the error is logged as
        /// Error0007.
        /// </summary>
        public static void TakeBackupofProductInfo(string strOriginalFileName)
        {
            string path = strOriginalFileName;
            string str2 = strOriginalFileName.Replace(".xml", ".bkp");
            try
            {
                if (File.Exists(path))
                {
                    if (File.Exists(str2))
                    {
                        // An existing backup may be read-only, so its attributes are reset before
                        // File.Copy overwrites it.
                        File.SetAttributes(str2, FileAttributes.Normal);
                    }
                    File.Copy(path, str2, true);
                }
            }
            catch (Exception exception2)
            {
                StackTrace trace = new StackTrace(exception2, true);
                StackFrame frame = new StackFrame();
                StackFrame frame2 = trace.GetFrame(2);
                string[] textArray1 = new string[] { "Error0007 = ", exception2.Message.ToString(), " : Methodname = ", frame.GetMethod().Name.ToString(), " : Linenumber = ", frame.GetFileLineNumber().ToString() };
                WriteLog(string.Concat(textArray1), "");
            }
        }

        /// <summary>
        /// Restores the ".bkp" file over the given file, then unwraps it in place with DecryptData.
        /// Returns true once the copy succeeds, whatever DecryptData reports. Returns false when no
        /// backup exists or the copy throws.
        /// </summary>
        public static bool OverWriteProductInfoIfCroupted(string strOriginalFileName)
        {
            string sourceFileName = strOriginalFileName;
            string destFileName = strOriginalFileName.Replace(".xml", ".bkp");
            try
            {
                if (File.Exists(destFileName))
                {
                    if (File.Exists(sourceFileName))
                    {
                        File.SetAttributes(sourceFileName, FileAttributes.Normal);
                    }
                    File.Copy(destFileName, sourceFileName, true);
                    // DecryptData is called again on the restored file, and its own catch calls
                    // back into this method if unwrapping fails.
                    DecryptData(sourceFileName);
                    // Waits half a second before reporting success.
                    Thread.Sleep(500);
                    return true;
                }
                return false;
            }
            catch (Exception exception2)
            {
                StackTrace trace = new StackTrace(exception2, true);
                StackFrame frame = new StackFrame();
                StackFrame frame2 = trace.GetFrame(2);
                string[] textArray1 = new string[] { "Error0008 = ", exception2.Message.ToString(), " : Methodname = ", frame.GetMethod().Name.ToString(), " : Linenumber = ", frame.GetFileLineNumber().ToString() };
                WriteLog(string.Concat(textArray1), "");
                return false;
            }
        }

        /// <summary>
        /// Reports connectivity only by whether DNS resolves a fixed public host name; no
        /// connection is opened, and any resolver failure gives false.
        /// </summary>
        public static bool IsConnectionAvailable()
        {
            try
            {
                Dns.GetHostEntry("www.google.com");
                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Returns "" for an acceptable address, or the message text for the first rule it breaks:
        /// blank, longer than MaxLength, a character outside letters, digits, '-', '_', '@' and
        /// '.', a misplaced or repeated '@', or no '.' after the domain start.
        /// </summary>
        public static string VerifyEmailIDWithoutMsgBox(string Value, int MaxLength = 0xff, bool IsRequired = true)
        {
            if ((Value == null) || (Value.Length == 0))
            {
                return "Email ID is blank. Please check.";
            }
            if (Value.Length > MaxLength)
            {
                return "Check Email ID.";
            }
            if (!Regex.IsMatch(Value, "^[-A-Za-z0-9_@.]+$"))
            {
                return "Invalid character in the E-Mail ID. Only(A-Z,a-z,_,0-9,@,.)is valid.";
            }
            int index = Value.IndexOf('@');
            if ((index <= 0) | (index >= (Value.Length - 3)))
            {
                return "Enter valid E-Mail ID";
            }
            // A second '@' anywhere after the first is rejected.
            if (Value.IndexOf('@', index + 1) >= 0)
            {
                return "Enter valid E-Mail ID";
            }
            int num3 = Value.LastIndexOf('.');
            if ((num3 < 0) | (num3 <= (index + 1)))
            {
                return "Enter valid E-Mail ID";
            }
            return "";
        }

        /// <summary>
        /// Same rules as VerifyEmailIDWithoutMsgBox but returns a bool and shows a message box for
        /// most failures.
        /// </summary>
        public static bool VarifyEMailID(string Value, int MaxLength = 0xff, bool IsRequired = true)
        {
            if ((Value == null) || (Value.Length == 0))
            {
                // A blank address is accepted only when IsRequired is false.
                return !IsRequired;
            }
            if (Value.Length > MaxLength)
            {
                // Over-length input is rejected silently, with no message box.
                return false;
            }
            if (!Regex.IsMatch(Value, "^[-A-Za-z0-9_@.]+$"))
            {
                MessageBox.Show(" Invalid character in the E-Mail ID. Only(A-Z,a-z,_,0-9,@,.)is valid. ");
                return false;
            }
            int index = Value.IndexOf('@');
            if ((index <= 0) | (index >= (Value.Length - 3)))
            {
                MessageBox.Show("Enter valid E-Mail ID");
                return false;
            }
            if (Value.IndexOf('@', index + 1) >= 0)
            {
                MessageBox.Show("Enter valid E-Mail ID");
                return false;
            }
            int num3 = Value.LastIndexOf('.');
            if ((num3 < 0) | (num3 <= (index + 1)))
            {
                MessageBox.Show("Enter valid E-Mail ID");
                return false;
            }
            return true;
        }

        /// <summary>
        /// Sets attribute nodename on the first node matched by XPath sMainNode, then saves and
        /// wraps the file again. If an exception occurs after DecryptData, the EncryptData step is
        /// skipped, and the file stays as plain XML on disk. A node without the attribute throws in
        /// the Name comparisons and ends up in the catch.
        /// </summary>
        public static void UpdateUserOtherXML(string sFilename, string sMainNode, string nodename, string values)
        {
            try
            {
                XmlDocument document;
                XmlNodeList list;
                File.SetAttributes(sFilename, FileAttributes.Normal);
                string xmlFile = sFilename;
                document = new XmlDocument();
                // Unwraps before loading, because XmlDocument.Load cannot parse the Base64 form.
                DecryptData(sFilename);
                document.Load(sFilename);
                list = document.SelectNodes(sMainNode);
                foreach (XmlNode node in list)
                {
                    // For CDKeyAttributes paths, the first node's attribute is simply overwritten
                    // with values.
                    if (sMainNode.Contains("CDKeyAttributes"))
                    {
                        if (node.Attributes[nodename].Name == nodename)
                        {
                            node.Attributes[nodename].InnerText = values;
                            break;
                        }
                    }
                    else if (node.Attributes[nodename].Name == "UsersAttribute")
                    {
                        // When nodename is "UsersAttribute", the attribute holds ':'-separated
                        // entries; an empty attribute takes values directly.
                        if (node.Attributes[nodename].InnerText == "")
                        {
                            node.Attributes[nodename].InnerText = values;
                            break;
                        }
                        // An empty values clears the attribute; Contains("") is then true, so the
                        // loop breaks with the attribute left empty.
                        if (values == "")
                        {
                            node.Attributes[nodename].InnerText = "";
                        }
                        // Append is skipped when values is already a substring: "u1" plus "u2"
                        // becomes "u1:u2", but values "u" against "u1" changes nothing.
                        if (node.Attributes[nodename].InnerText.Contains(values))
                        {
                            break;
                        }
                        node.Attributes[nodename].InnerText = node.Attributes[nodename].InnerText + ":" + values;
                        break;
                    }
                    else if (node.Attributes[nodename].Name == nodename)
                    {
                        // Any other attribute name is overwritten on the first matching node.
                        node.Attributes[nodename].InnerText = values;
                        break;
                    }
                }
                // The document is saved as plain XML first, then EncryptData rewrites it in the
                // wrapped form.
                document.Save(sFilename);
                EncryptData(sFilename);
            }
            catch (Exception exception2)
            {
                StackTrace trace = new StackTrace(exception2, true);
                StackFrame frame = new StackFrame();
                StackFrame frame2 = trace.GetFrame(2);
                string[] textArray1 = new string[] { "Error0009 = ", exception2.Message.ToString(), " : Methodname = ", frame.GetMethod().Name.ToString(), " : Linenumber = ", frame.GetFileLineNumber().ToString() };
                WriteLog(string.Concat(textArray1), "");
            }
        }

        /// <summary>
        /// Queries Win32_LogicalDisk for the drive given by letter, such as "C:", and returns its
        /// VolumeSerialNumber, or "" if the query fails or the property is null.
        /// </summary>
        public static string GetVolumeSerial(string strDriveLetter = "C")
        {
            ManagementObject wmi = new ManagementObject();
            string str = "";
            try
            {
                wmi = new ManagementObject(string.Format("win32_logicaldisk.deviceid=\"{0}:\"", strDriveLetter));
                wmi.Get();
                str = wmi["VolumeSerialNumber"].ToString();
            }
            catch (Exception)
            {
                str = string.Empty;
            }
            return str;
        }

        /// <summary>
        /// Returns the SerialNumber of the last Win32_BaseBoard instance enumerated, or "" on any
        /// error.
        /// </summary>
        public static string GetMotherBoardID()
        {
            string str = string.Empty;
            try
            {
                foreach (ManagementBaseObject obj1 in new ManagementObjectSearcher(new SelectQuery("Win32_BaseBoard")).Get())
                {
                    str = obj1["SerialNumber"].ToString();
                }
            }
            catch (Exception)
            {
            }
            return str;
        }

        /// <summary>
        /// Returns the ProcessorId of the last Win32_Processor instance. There is no try here, so
        /// WMI failures and a null property propagate to the caller.
        /// </summary>
        public static string GetProcessorId()
        {
            string str = string.Empty;
            ObjectQuery query = new SelectQuery("Win32_processor");
            foreach (ManagementObject obj2 in new ManagementObjectSearcher(query).Get())
            {
                str = obj2["processorId"].ToString();
            }
            return str;
        }

        /// <summary>
        /// Returns the local host name, or "" after logging Error0010 if the lookup throws.
        /// </summary>
        public static string getmachine_name()
        {
            try
            {
                return Dns.GetHostName();
            }
            catch (Exception exception2)
            {
                StackTrace trace = new StackTrace(exception2, true);
                StackFrame frame = trace.GetFrame(2);
                StackFrame frame2 = new StackFrame();
                string[] textArray1 = new string[] { "Error0010 = ", exception2.Message.ToString(), " : Methodname = ", frame2.GetMethod().Name.ToString(), " : Linenumber = ", frame2.GetFileLineNumber().ToString() };
                WriteLog(string.Concat(textArray1), "");
                return "";
            }
        }

        /// <summary>
        /// Reverses the wrapped form in memory: strips the 7-character prefix and suffix,
        /// Base64-decodes, and reads the bytes as UTF-8. Input shorter than 14 characters, or with
        /// invalid Base64 inside, throws to the caller.
        /// </summary>
        public static string DecryptString(string sData)
        {
            sData = sData.Substring(7, sData.Length - 14);
            UTF8Encoding encoding = new UTF8Encoding();
            Decoder decoder = encoding.GetDecoder();
            byte[] bytes = Convert.FromBase64String(sData);
            int charCount = decoder.GetCharCount(bytes, 0, bytes.Length);
            // The char buffer is one longer than the decoded count, so the returned string ends
            // with an extra '\0' character.
            char[] chars = new char[charCount + 1];
            decoder.GetChars(bytes, 0, bytes.Length, chars, 0);
            string str2 = new string(chars);
            return str2;
        }

        /// <summary>
        /// Base64-decodes the input and runs DES decryption with the UTF-8 bytes of sEncryptionKey
        /// and the fixed IV. DES needs an 8-byte key, so any other key length throws. Any exception
        /// is logged as Error0025 and "" is returned.
        /// </summary>
        public string Decrypt(string stringToDecrypt, string sEncryptionKey)
        {
            int num3 = Convert.ToInt32(stringToDecrypt.Length);
            byte[] array = new byte[0];
            Array.Resize(ref array, num3);
            try
            {
                this.key = Encoding.UTF8.GetBytes(sEncryptionKey);
                DESCryptoServiceProvider provider = new DESCryptoServiceProvider();
                byte[] bytes = Convert.FromBase64String(stringToDecrypt);
                MemoryStream stream = new MemoryStream();
                // Writing through a CryptoStream in Write mode pushes decrypted bytes into the
                // MemoryStream; FlushFinalBlock removes padding and must run before ToArray.
                CryptoStream stream2 = new CryptoStream(stream, provider.CreateDecryptor(this.key, this.IV), CryptoStreamMode.Write);
                stream2.Write(bytes, 0, bytes.Length);
                stream2.FlushFinalBlock();
                return Encoding.UTF8.GetString(stream.ToArray());
            }
            catch (Exception exception)
            {
                WriteLog("Error0025 = " + exception.Message.ToString(), "");
            }
            return "";
        }

        /// <summary>
        /// Logs Error0026 and returns "" when any step throws.
        /// </summary>
        public string Encrypt(string stringToDecrypt, string sEncryptionKey)
        {
            try
            {
                byte[] bytes = Encoding.UTF8.GetBytes(stringToDecrypt);
                DESCryptoServiceProvider provider = new DESCryptoServiceProvider();
                byte[] buffer2 = Encoding.UTF8.GetBytes(sEncryptionKey);
                MemoryStream stream = new MemoryStream();
                CryptoStream stream2 = new CryptoStream(stream, provider.CreateEncryptor(bytes, this.IV), CryptoStreamMode.Write);
                stream2.Write(buffer2, 0, buffer2.Length);
                stream2.FlushFinalBlock();
                return Convert.ToBase64String(stream.ToArray());
            }
            catch (Exception exception3)
            {
                WriteLog("Error0026 = " + exception3.Message.ToString(), "");
            }
            return "";
        }

        /// <summary>
        /// Unwraps a file whose path contains "info" (any case) into plain XML in place, and
        /// returns true without touching other paths. Returns false only when unwrapping fails and
        /// no backup can be copied back.
        /// </summary>
        public static bool DecryptData(string XMLFilePath)
        {
            if (!XMLFilePath.ToLower().Contains("info"))
            {
                return true;
            }
            // Restores a missing product-info file from its backup before trying to read it.
            RestoreProductInfo();
            try
            {
                string s = string.Empty;
                s = File.ReadAllText(XMLFilePath);
                // Text containing "UsersAttribute" is treated as already plain, so it is wrapped
                // first so that the unwrap below always starts from the wrapped form.
                if (s.Contains("UsersAttribute"))
                {
                    EncryptData(XMLFilePath);
                    s = File.ReadAllText(XMLFilePath);
                }

                // Removes the 7-character markers at both ends: a 30-character file leaves 16
                // Base64 characters.
                s = s.Substring(7, s.Length - 14);
                UTF8Encoding encoding = new UTF8Encoding();
                Decoder decoder = encoding.GetDecoder();
                byte[] bytes = Convert.FromBase64String(s);
                int charCount = decoder.GetCharCount(bytes, 0, bytes.Length);
                char[] chars = new char[charCount + 1];
                decoder.GetChars(bytes, 0, bytes.Length, chars, 0);
                string str2 = new string(chars);
                // The decoded text is parsed into a document and saved, so a decoded payload that
                // is not valid XML throws and takes the backup path.
                File.SetAttributes(XMLFilePath, FileAttributes.Normal);
                XmlDocument document = new XmlDocument();
                document.InnerXml = str2;
                document.Save(XMLFilePath);
                return true;
            }
            catch (Exception exception2)
            {
                StackTrace trace = new StackTrace(exception2, true);
                StackFrame frame = new StackFrame();
                StackFrame frame2 = trace.GetFrame(2);
                WriteLog("Error0011 = " + exception2.Message.ToString() + " : Methodname = " + frame.GetMethod().Name.ToString(), "");
                // On any failure, the ".bkp" copy is put back, and its result becomes the return
                // value.
                if (OverWriteProductInfoIfCroupted(XMLFilePath) == false)
                {
                    return false;
                }
                return true;
            }
        }

        /// <summary>
        /// Wraps a plain file whose path contains "info" as Base64 of its UTF-8 text between two
        /// 7-character markers. Other paths and already-wrapped files are left as they are. Returns
        /// false after logging Error0012 if anything in the try throws.
        /// </summary>
        public static bool EncryptData(string XMLFilePath)
        {
            // Runs before the try, so a missing file throws to the caller even for paths without
            // "info".
            File.SetAttributes(XMLFilePath, FileAttributes.Normal);
            if (!XMLFilePath.ToLower().Contains("info"))
            {
                return true;
            }
            try
            {
                string s = File.ReadAllText(XMLFilePath).Trim();
                // The prefix check makes repeated calls harmless; text shorter than 7 characters
                // makes Substring throw, which is caught and returns false.
                if (s.Substring(0, 7).Contains("G$H01L2"))
                {
                    return true;
                }
                byte[] bytes = new byte[s.Length + 1];
                bytes = Encoding.UTF8.GetBytes(s);
                string str2 = Convert.ToBase64String(bytes);
                File.SetAttributes(XMLFilePath, FileAttributes.Normal);
                // Leading and trailing whitespace was trimmed above, so it is not kept in the
                // wrapped form.
                File.WriteAllText(XMLFilePath, "G$H01L2" + str2 + "X#45YR0");
                return true;
            }
            catch (Exception exception2)
            {
                StackTrace trace = new StackTrace(exception2, true);
                StackFrame frame = new StackFrame();
                StackFrame frame2 = trace.GetFrame(2);
                string[] textArray1 = new string[] { "Error0012 = ", exception2.Message.ToString(), " : Methodname = ", frame.GetMethod().Name.ToString(), " : Linenumber = ", frame.GetFileLineNumber().ToString() };
                WriteLog(string.Concat(textArray1), "");
                return false;
            }
        }

        /// <summary>
        /// Appends one line to ActivationErrLog.txt under TempPath. When st holds a stack trace,
        /// the line is prefixed with a number taken after "vb:line" in its third line and the
        /// current time. Any failure, including a trace with fewer than three lines, goes to Trace
        /// output instead, so this method never throws.
        /// </summary>
        public static void WriteLog(string sText, string st = "")
        {
            try
            {
                if (st.Trim() != "")
                {
                    string[] strArray1 = st.Split(new string[] { Environment.NewLine }, StringSplitOptions.None);
                    // Takes the third line of the trace and drops its first 7 characters before
                    // searching it.
                    st = strArray1[2].ToString().Substring(7, strArray1[2].ToString().Length - 7);
                    // If the regex finds nothing, the prefix starts with an empty string followed
                    // by "#  ", the time and the text.
                    sText = Regex.Match(st, @"vb:line+\s+(?<line>\d+)", RegexOptions.IgnoreCase).Value.ToString().Replace("vb:line ", "") + "#  " + DateTime.Now.ToString() + "#  " + sText;
                }
                // The folder is created only when the log file is absent; CreateDirectory does
                // nothing if the folder already exists.
                if (!File.Exists(TempPath + @"\ActivationErrLog.txt"))
                {
                    Directory.CreateDirectory(TempPath);
                    File.SetAttributes(TempPath, FileAttributes.Normal);
                }
                // Opens, writes and closes the file on every call, so each log line is on disk
                // before WriteLog returns.
                TextWriter writer = File.AppendText(TempPath + @"\ActivationErrLog.txt");
                writer.WriteLine(sText);
                writer.Flush();
                writer.Close();
            }
            catch (Exception exception2)
            {
                StackTrace trace = new StackTrace(exception2, true);
                StackFrame frame = new StackFrame();
                StackFrame frame2 = trace.GetFrame(2);
                string[] textArray1 = new string[] { "Error0013 = ", exception2.Message.ToString(), " : Methodname = ", frame.GetMethod().Name.ToString(), " : Linenumber = ", frame.GetFileLineNumber().ToString() };
                Trace.WriteLine(string.Concat(textArray1), "");
            }
        }

        /// <summary>
        /// Copies strProductInfoBkp to strProductInfoPath only when the backup exists and the main
        /// file is missing, and logs the attempt with the current stack trace. Returns true only
        /// when that copy succeeds.
        /// </summary>
        public static bool RestoreProductInfo()
        {
            try
            {
                if (File.Exists(strProductInfoBkp))
                {
                    // An existing product-info file is never overwritten here, even if damaged;
                    // OverWriteProductInfoIfCroupted handles that case.
                    if (!File.Exists(strProductInfoPath))
                    {
                        WriteLog("Trying to Restore Products Information.", Environment.StackTrace);
                        try
                        {
                            File.Copy(strProductInfoBkp, strProductInfoPath, true);
                            WriteLog("Restore of Products Information complete.", Environment.StackTrace);
                            return true;
                        }
                        catch (Exception exception2)
                        {
                            StackTrace trace = new StackTrace(exception2, true);
                            StackFrame frame = new StackFrame();
                            StackFrame frame2 = trace.GetFrame(2);
                            WriteLog("Error0014 = " + exception2.Message.ToString() + " : Methodname = " + frame.GetMethod().Name.ToString() + " : Linenumber = " + frame.GetFileLineNumber(), "");
                            WriteLog("Restore of Products Information failed.", Environment.StackTrace);
                            return false;
                        }
                    }
                }
            }
            catch (Exception exception3)
            {
                StackTrace trace2 = new StackTrace(exception3, true);
                StackFrame frame3 = new StackFrame();
                StackFrame frame4 = trace2.GetFrame(2);
                string[] textArray2 = new string[] { "Error0015 = ", exception3.Message.ToString(), " : Methodname = ", frame3.GetMethod().Name.ToString(), " : Linenumber = ", frame3.GetFileLineNumber().ToString() };
                WriteLog(string.Concat(textArray2), "");
            }
            // Reached when there is nothing to restore or an outer error was logged, so false does
            // not by itself mean a failed copy.
            return false;
        }
    }
}
