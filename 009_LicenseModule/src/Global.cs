/*
 * Holds the licensing module's shared state as static fields (paths, product constants, colours
 * and flags that other classes set and read) along with helpers around it. Its main flow is a
 * round trip on product-information XML files: DecryptData first restores a missing file from
 * strProductInfoBkp, then turns the marked base64 file back into plain XML. The caller reads or
 * edits that XML with XmlDocument, and EncryptData wraps it again. TakeBackupofProductInfo and
 * OverWriteProductInfoIfCroupted keep a .bkp copy beside the .xml for recovery. Other helpers read
 * machine identifiers through WMI and DNS, check e-mail IDs, list states and cities, and
 * DES-encrypt strings. Most failures are caught and appended by WriteLog to ActivationErrLog.txt
 * under TempPath, so callers mostly get "" or false rather than an exception.
 */
namespace LicenseModule
{
    using System;  
    using System.Security.Cryptography;
    using System.Text;
    using System.Xml;
    using System.Diagnostics;
    using System.IO;
    using System.Drawing;
    using System.Management;
    using Microsoft.Win32;
    using Newtonsoft.Json;
    using Newtonsoft.Json.Linq;
    using System.Net.NetworkInformation;
    using System.Net;
    using Newtonsoft.Json.Serialization;
    using System.Windows.Forms;
    using System.Text.RegularExpressions;

    /// <summary>
    /// Everything here is static except the key and IV fields and the Decrypt and Encrypt methods
    /// that use them, so only those two need an instance of Global.
    /// </summary>
    public class Global
    {      
        /// <summary>
        /// WriteLog appends ActivationErrLog.txt inside this folder and creates the folder when the
        /// log file is not there yet.
        /// </summary>
        public static string TempPath = @"C:\Temp";
        public static string ApplicationDirectoryPath = "";
        public static string strUserInformationPath = "";
        /// <summary>
        /// GetInfoNodeOtherInfoXML compares its path argument to this value by exact string, so a
        /// backup is taken only when callers pass the very same path text. RestoreProductInfo
        /// copies strProductInfoBkp to this path when the file is missing.
        /// </summary>
        public static string strProductInfoPath = "";  
        public static string webUsrID;
        public static string ProdId = "8665";
        public static string sProductName = "Valrelix's e-TDS Returns";
        /// <summary>
        /// RestoreProductInfo copies from this path. TakeBackupofProductInfo and
        /// OverWriteProductInfoIfCroupted instead derive their own name by changing ".xml" to
        /// ".bkp", and nothing here keeps the two in step.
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
        public const int NoExpirationValue = 0x63F7;
        public static bool IsForceToDemo = false;
        public static string ApisUrl = "https://liveapi.offlineproducts.example/offlineproductsbackend/api/v1/offlineProducts/";
        /// <summary>
        /// Empty until Decrypt stores the UTF-8 bytes of its key string here; Encrypt builds its
        /// own local key bytes and never reads this field. DES takes an 8-byte key, so a key string
        /// whose UTF-8 form is any other length makes the transform creation throw, and the call
        /// then returns "".
        /// </summary>
        private byte[] key = new byte[] { };
        /// <summary>
        /// Encrypt and Decrypt both pass this same 8-byte IV, which is what lets text encrypted by
        /// one be recovered by the other with the same key.
        /// </summary>
        private byte[] IV = new byte[] { 0x12, 0x34, 0x56, 120, 0x90, 0xAB, 0xCD, 0xEF };

        /// <summary>
        /// Get node values file
        /// </summary>
        /// <param name="sFilename"></param>
        /// <param name="nodeStarting"></param>
        /// <param name="nodename"></param>
        /// <returns></returns>
        public static string GetInfoNodeOtherInfoXML(string sFilename, string nodeStarting, string nodename)
        {
            // Returns one attribute value from the first node matched by the XPath in
            // nodeStarting, or "" when nothing matches or anything fails. The file is decoded to
            // plain XML, loaded into memory and wrapped again right away, so the search runs on
            // the in-memory copy.
            try
            {
                // Read-only or hidden attributes are cleared so that DecryptData and the Save
                // below can rewrite the file. A missing file throws here and ends in the catch,
                // giving "".
                File.SetAttributes(sFilename, FileAttributes.Normal);
                string attributeValue = "";
                DecryptData(sFilename);
                XmlDocument oXml = new XmlDocument();
                oXml.Load(sFilename);
                // This restores the wrapped form on disk. The Save near the end of the method then
                // writes the loaded document back as plain XML over it, so the file leaves this
                // method unwrapped.
                EncryptData(sFilename);
                XmlNodeList nodeList = oXml.SelectNodes(nodeStarting);
                foreach (XmlNode node in nodeList)
                {
                    // Attributes[nodename] gives null when the node lacks the attribute, so
                    // reading .Name throws and is caught. bIsExists then stays false, and one
                    // Error0024 line is logged for each such node.
                    bool bIsExists = false;
                    try
                    {
                        string s = node.Attributes[nodename].Name;
                        bIsExists = true;
                    }
                    catch (Exception ex)
                    { WriteLog("Error0024 = " + ex.Message.ToString(), ""); }
                    // For CDKeyAttributes paths the existence probe is not consulted; only nodes
                    // whose trimmed Status is Activated, Active or Not Active are considered. A
                    // node in this branch lacking Status or nodename throws to the outer catch, so
                    // the result is "" even when a later node would match.
                    if (nodeStarting.Contains("CDKeyAttributes"))
                    {
                        if (node.Attributes["Status"].Value.Trim() == "Activated" || node.Attributes["Status"].Value.Trim() == "Active" || node.Attributes["Status"].Value.Trim() == "Not Active")
                        {
                            // The collection's name lookup already matched this name, so the
                            // comparison holds whenever the attribute exists.
                            if (node.Attributes[nodename].Name == nodename)
                            {
                                attributeValue = node.Attributes[nodename].InnerXml.Trim();
                                // The first qualifying node wins; later nodes are not examined.
                                break;
                            }
                        }
                    }
                    else
                    {
                        if (bIsExists)
                        {
                            if (node.Attributes[nodename].Name == nodename)
                            {
                                attributeValue = node.Attributes[nodename].InnerXml.Trim();
                                break;
                            }
                        }
                    }
                }
                // At this point the file on disk is the wrapped form EncryptData just wrote, so
                // the .bkp copy holds wrapped text. That is the form
                // OverWriteProductInfoIfCroupted expects when it decodes a restored copy.
                if (sFilename == strProductInfoPath)
                {
                    TakeBackupofProductInfo(strProductInfoPath);
                }
                oXml.Save(sFilename);
                return attributeValue;
            }
            catch (Exception ex)
            {                
                // Any failure, such as a missing file, a decode problem or malformed XML, is
                // logged as Error0006 and turned into an empty result.
                StackTrace trace = new StackTrace(ex, true);
                StackFrame frame = new StackFrame();
                trace.GetFrame(2);
                WriteLog("Error0006 = " + ex.Message.ToString() + " : Methodname = " + frame.GetMethod().Name.ToString() + " : Linenumber = " + frame.GetFileLineNumber().ToString(), "");               
                return "";
            }
        }

        /// <summary>
        /// With strRqrd equal to "name", returns every state name in document order. Any other
        /// value is taken as a state name, and its cities are returned. An unknown or differently
        /// cased name gives null.
        /// </summary>
        public static string[] GetStateNCities(string strRqrd)
        {
            // Each state element carries a name attribute and a comma-separated cities attribute;
            // the list is fixed in code.
            string strXML = "<root><state name=\"Andaman and Nicobar\" cities=\"North and Middle Andaman,South Andaman,Nicobar\" /><state name=\"Andhra Pradesh\" cities=\"Adilabad,Anantapur,Chittoor,East Godavari,Guntur,Hyderabad,Kadapa,Karimnagar,Khammam,Krishna,Kurnool,Mahbubnagar,Medak,Nalgonda,Nellore,Nizamabad,Prakasam,Rangareddi,Srikakulam,Vishakhapatnam,Vizianagaram,Warangal,West Godavari\" /><state name=\"Arunachal Pradesh\" cities=\"Anjaw,Changlang,East Kameng,Lohit,Lower Subansiri,Papum Pare,Tirap,Dibang Valley,Upper Subansiri,West Kameng\"/><state name=\"Assam\" cities=\"Barpeta,Bongaigaon,Cachar,Darrang,Dhemaji,Dhubri,Dibrugarh,Goalpara,Golaghat,Guwahati,Hailakandi,Jorhat,Karbi Anglong,Karimganj,Kokrajhar,Lakhimpur,Marigaon,Nagaon,Nalbari,North Cachar Hills,Sibsagar,Sonitpur,Tinsukia\"/><state name=\"Bihar\" cities=\"Araria,Aurangabad,Banka,Begusarai,Bhagalpur,Bhojpur,Buxar,Darbhanga,Purba Champaran,Gaya,Gopalganj,Jamui,Jehanabad,Khagaria,Kishanganj,Kaimur,Katihar,Lakhisarai,Madhubani,Munger,Madhepura,Muzaffarpur,Nalanda,Nawada,Patna,Purnia,Rohtas,Saharsa,Samastipur,Sheohar,Sheikhpura,Saran,Sitamarhi,Supaul,Siwan,Vaishali,Pashchim Champaran\" /><state name=\"Chandigarh\" cities=\"Chandigarh\" /><state name=\"Chhattisgarh\" cities=\"Bastar,Bilaspur,Dantewada,Dhamtari,Durg,Jashpur,Janjgir-Champa,Korba,Koriya,Kanker,Kawardha,Mahasamund,Raigarh,Rajnandgaon,Raipur,Surguja\" /><state name=\"Dadra and Nagar Haveli\" cities=\"Dadra and Nagar Haveli\" /><state name=\"Daman and Diu\" cities=\"Diu,Daman\" /><state name=\"Delhi\" cities=\"Central Delhi,East Delhi,New Delhi,North Delhi,North East Delhi,North West Delhi,South Delhi,South West Delhi,West Delhi\" /><state name=\"Goa\" cities=\"North Goa,South Goa\" /><state name=\"Gujarat\" cities=\"Ahmedabad,Amreli District,Anand,Banaskantha,Bharuch,Bhavnagar,Dahod,The Dangs,Gandhinagar,Jamnagar,Junagadh,Kutch,Kheda,Mehsana,Narmada,Navsari,Patan,Panchmahal,Porbandar,Rajkot,Sabarkantha,Surendranagar,Surat,Vadodara,Valsad\" /><state name=\"Haryana\" cities=\"Ambala,Bhiwani,Faridabad,Fatehabad,Gurgaon,Hissar,Jhajjar,Jind,Karnal,Kaithal,Kurukshetra,Mahendragarh,Mewat,Panchkula,Panipat,Rewari,Rohtak,Sirsa,Sonepat,Yamuna Nagar,Palwal\" /><state name=\"Himachal Pradesh\" cities=\"Bilaspur,Chamba,Hamirpur,Kangra,Kinnaur,Kulu,Lahaul and Spiti,Mandi,Shimla,Sirmaur,Solan,Una\" /><state name=\"Jammu and Kashmir\" cities=\"Anantnag,Badgam,Bandipore,Baramula,Doda,Jammu,Kargil,Kathua,Kupwara,Leh,Poonch,Pulwama,Rajauri,Srinagar,Samba,Udhampur\" /><state name=\"Jharkhand\" cities=\"Bokaro,Chatra,Deoghar,Dhanbad,Dumka,Purba Singhbhum,Garhwa,Giridih,Godda,Gumla,Hazaribagh,Koderma,Lohardaga,Pakur,Palamu,Ranchi,Sahibganj,Seraikela and Kharsawan,Pashchim Singhbhum,Ramgarh\" /><state name=\"Karnataka\" cities=\"Bidar,Belgaum,Bijapur,Bagalkot,Bellary,Bangalore Rural District,Bangalore Urban District,Chamarajnagar,Chikmagalur,Chitradurga,Davanagere,Dharwad,Dakshina Kannada,Gadag,Gulbarga,Hassan,Haveri District,Kodagu,Kolar,Koppal,Mandya,Mysore,Raichur,Shimoga,Tumkur,Udupi,Uttara Kannada,Ramanagara,Chikballapur,Yadagiri\" /><state name=\"Kerala\" cities=\"Alappuzha,Ernakulam,Idukki,Kollam,Kannur,Kasaragod,Kottayam,Kozhikode,Malappuram,Palakkad,Pathanamthitta,Thrissur,Thiruvananthapuram,Wayanad\" /><state name=\"Lakshadweep\" cities=\"Lakshadweep\" /><state name=\"Madhya Pradesh\" cities=\"Alirajpur,Anuppur,Ashok Nagar,Balaghat,Barwani,Betul,Bhind,Bhopal,Burhanpur,Chhatarpur,Chhindwara,Damoh,Datia,Dewas,Dhar,Dindori,Guna,Gwalior,Harda,Hoshangabad,Indore,Jabalpur,Jhabua,Katni,Khandwa,Khargone,Mandla,Mandsaur,Morena,Narsinghpur,Neemuch,Panna,Rewa,Rajgarh,Ratlam,Raisen,Sagar,Satna,Sehore,Seoni,Shahdol,Shajapur,Sheopur,Shivpuri,Sidhi,Singrauli,Tikamgarh,Ujjain,Umaria,Vidisha\" /><state name=\"Maharashtra\" cities=\"Ahmednagar,Akola,Amrawati,Aurangabad,Bhandara,Beed,Buldhana,Chandrapur,Dhule,Gadchiroli,Gondiya,Hingoli,Jalgaon,Jalna,Kolhapur,Latur,Mumbai City,Mumbai suburban,Nandurbar,Nanded,Nagpur,Nashik,Osmanabad,Parbhani,Pune,Raigad,Ratnagiri,Sindhudurg,Sangli,Solapur,Satara,Thane,Wardha,Washim,Yavatmal\" /><state name=\"Manipur\" cities=\"Bishnupur,Churachandpur,Chandel,Imphal East,Senapati,Tamenglong,Thoubal,Ukhrul,Imphal West\" /><state name=\"Meghalaya\" cities=\"East Garo Hills,East Khasi Hills,Jaintia Hills,Ri-Bhoi,South Garo Hills,West Garo Hills,West Khasi Hills\" /><state name=\"Mizoram\" cities=\"Aizawl,Champhai,Kolasib,Lawngtlai,Lunglei,Mamit,Saiha,Serchhip\" /><state name=\"Nagaland\" cities=\"Dimapur,Kohima,Mokokchung,Mon,Phek,Tuensang,Wokha,Zunheboto\" /><state name=\"Orissa\" cities=\"Angul,Boudh,Bhadrak,Bolangir,Bargarh,Baleswar,Cuttack,Debagarh,Dhenkanal,Ganjam,Gajapati,Jharsuguda,Jajapur,Jagatsinghpur,Khordha,Kendujhar,Kalahandi,Kandhamal,Koraput,Kendrapara,Malkangiri,Mayurbhanj,Nabarangpur,Nuapada,Nayagarh,Puri,Rayagada,Sambalpur,Subarnapur,Sundargarh\" /><state name=\"Puducherry\" cities=\"Karaikal,Mahe,Puducherry,Yanam\" /><state name=\"Punjab\" cities=\"Amritsar,Bathinda,Firozpur,Faridkot,Fatehgarh Sahib,Gurdaspur,Hoshiarpur,Jalandhar,Kapurthala,Ludhiana,Mansa,Moga,Mukatsar,Nawan Shehar,Patiala,Rupnagar,Sangrur\" /><state name=\"Rajasthan\" cities=\"Ajmer,Alwar,Bikaner,Barmer,Banswara,Bharatpur,Baran,Bundi,Bhilwara,Churu,Chittorgarh,Dausa,Dholpur,Dungapur,Ganganagar,Hanumangarh,Juhnjhunun,Jalore,Jodhpur,Jaipur,Jaisalmer,Jhalawar,Karauli,Kota,Nagaur,Pali,Pratapgarh,Rajsamand,Sikar,Sawai Madhopur,Sirohi,Tonk,Udaipur\" /><state name=\"Sikkim\" cities=\"East Sikkim,North Sikkim,South Sikkim,West Sikkim\" /><state name=\"Tamil Nadu\" cities=\"Ariyalur,Chennai,Coimbatore,Cuddalore,Dharmapuri,Dindigul,Erode,Kanchipuram,Kanyakumari,Karur,Madurai,Nagapattinam,The Nilgiris,Namakkal,Perambalur,Pudukkottai,Ramanathapuram,Salem,Sivagangai,Tiruppur,Tiruchirappalli,Theni,Tirunelveli,Thanjavur,Thoothukudi,Thiruvallur,Thiruvarur,Tiruvannamalai,Vellore,Villupuram\" /><state name=\"Tripura\" cities=\"Dhalai,North Tripura,South Tripura,West Tripura\" /><state name=\"Uttarakhand\" cities=\"Almora,Bageshwar,Chamoli,Champawat,Dehradun,Haridwar,Nainital,Pauri Garhwal,Pithoragharh,Rudraprayag,Tehri Garhwal,Udham Singh Nagar,Uttarkashi\" /><state name=\"Uttar Pradesh\" cities=\"Agra,Allahabad,Aligarh,Ambedkar Nagar,Auraiya,Azamgarh,Barabanki,Badaun,Bagpat,Bahraich,Bijnor,Ballia,Banda,Balrampur,Bareilly,Basti,Bulandshahr,Chandauli,Chitrakoot,Deoria,Etah,Kanshiram Nagar,Etawah,Firozabad,Farrukhabad,Fatehpur,Faizabad,Gautam Buddha Nagar,Gonda,Ghazipur,Gorkakhpur,Ghaziabad,Hamirpur,Hardoi,Mahamaya Nagar,Jhansi,Jalaun,Jyotiba Phule Nagar,Jaunpur District,Kanpur Dehat,Kannauj,Kanpur Nagar,Kaushambi,Kushinagar,Lalitpur,Lakhimpur Kheri,Lucknow,Mau,Meerut,Maharajganj,Mahoba,Mirzapur,Moradabad,Mainpuri,Mathura,Muzaffarnagar,Noida,Pilibhit,Pratapgarh,Rampur,Rae Bareli,Saharanpur,Sitapur,Shahjahanpur,Sant Kabir Nagar,Siddharthnagar,Sonbhadra,Sant Ravidas Nagar,Sultanpur,Shravasti,Unnao,Varanasi\" /><state name=\"West Bengal\" cities=\"Birbhum,Bankura,Bardhaman,Darjeeling,Dakshin Dinajpur,Hooghly,Howrah,Jalpaiguri,Cooch Behar,Kolkata,Malda,Midnapore,Murshidabad,Nadia,North 24 Parganas,South 24 Parganas,Purulia,Uttar Dinajpur\" /><state name=\"Telangana\" cities=\"Adilabad,Karimnagar,Khammam,Mahabubnagar,Miryalaguda,Nalgonda,Nizamabad,Ramagundam,Siddipet,Suryapet,Warangal\" /></root>";
            XmlDocument doc = new XmlDocument();
            // The markup is parsed through a fragment and appended, which makes root the document
            // element, so //root/state finds every state.
            XmlDocumentFragment oFragment = doc.CreateDocumentFragment();
            oFragment.InnerXml = strXML;
            doc.AppendChild(oFragment);
            if (strRqrd == "name")
            {
                XmlNodeList nl = doc.SelectNodes("//root/state");
                string strData = "";
                foreach (XmlNode n in nl)
                    strData += n.Attributes["name"].Value.Trim() + ",";
                // Drops the trailing comma left by the loop before splitting, e.g. "Goa,Kerala,"
                // becomes "Goa,Kerala" and then two entries rather than three with an empty last
                // one.
                strData = strData.Substring(0, strData.Length - 1);
                return strData.Split(',');
            }
            else
            {
                XmlNodeList nl = doc.SelectNodes("//root/state");
                foreach (XmlNode n in nl)
                    if (n.Attributes["name"].Value == strRqrd)
                        return n.Attributes["cities"].InnerText.Split(',');
                return null;
            }
        }

        /// <summary>
        /// Takes Backup of Product Information
        /// </summary>
        /// <param name="strOriginalFileName"></param>
        public static void TakeBackupofProductInfo(string strOriginalFileName)
        {
            // Every ".xml" in the path is replaced, case-sensitively, e.g. C:\App\ProductInfo.xml
            // becomes C:\App\ProductInfo.bkp. A path without ".xml", such as one ending ".XML",
            // yields the original path unchanged.
            string strOriginalFilePath_Bkp = strOriginalFileName.Replace(".xml", ".bkp");
            try
            {
                // When the original is missing, nothing is copied and nothing is logged.
                if (File.Exists(strOriginalFileName) == true)
                {
                    // An existing backup may carry read-only attributes, which would make an
                    // overwriting File.Copy throw, so they are cleared first.
                    if (File.Exists(strOriginalFilePath_Bkp) == true)
                        File.SetAttributes(strOriginalFilePath_Bkp, FileAttributes.Normal);
                    File.Copy(strOriginalFileName, strOriginalFilePath_Bkp,true);

                }
            }
            catch (Exception ex)
            {
                StackTrace trace = new StackTrace(ex, true);
                StackFrame frame = new StackFrame();
                trace.GetFrame(2);
                WriteLog("Error0007 = " + ex.Message.ToString() + " : Methodname = " + frame.GetMethod().Name.ToString() + " : Linenumber = " + frame.GetFileLineNumber().ToString(), "");
            }
        }

        /// <summary>
        /// Overwrite Product Info If Croupted.
        /// </summary>
        /// <param name="strOriginalFileName"></param>
        /// <returns></returns>
        public static bool OverWriteProductInfoIfCroupted(string strOriginalFileName)
        {
            // Uses the same ".xml" to ".bkp" naming as TakeBackupofProductInfo, so the two agree
            // on which file is the backup.
            string strOriginalFilePath_Bkp = strOriginalFileName.Replace(".xml", ".bkp");
            try
            {
                // Without a backup nothing on disk changes and false is returned, which
                // DecryptData passes on as its own failure.
                if (File.Exists(strOriginalFilePath_Bkp) == true)
                {
                    // The damaged original may be read-only; clearing attributes lets the
                    // overwriting copy succeed.
                    if (File.Exists(strOriginalFileName) == true)
                        File.SetAttributes(strOriginalFileName, FileAttributes.Normal);
                    File.Copy(strOriginalFilePath_Bkp, strOriginalFileName,true);                    
                    // The backup holds the wrapped form, so it is decoded in place to plain XML
                    // for the caller. DecryptData calls this method from its catch block, and this
                    // call goes back into DecryptData.
                    DecryptData(strOriginalFileName);
                    System.Threading.Thread.Sleep(500);
                    // True means a backup was copied over the original; the result of the
                    // DecryptData call above is not checked.
                    return true;
                }
                else
                    return false;
            }
            catch (Exception ex)
            {
                StackTrace trace = new StackTrace(ex, true);
                StackFrame frame = new StackFrame();
                trace.GetFrame(2);
                WriteLog("Error0008 = " + ex.Message.ToString() + " : Methodname = " + frame.GetMethod().Name.ToString() + " : Linenumber = " + frame.GetFileLineNumber().ToString(), "");               
                return false;
            }
        }

        /// <summary>
        /// Verify whether PC is connected to Internet or not
        /// </summary>
        /// <returns></returns>
        public static Boolean IsConnectionAvailable()
        {
            try
            {
                // Success means only that the DNS lookup of a fixed public host name answered. Any
                // exception, such as no network or no resolver, gives false.
                Dns.GetHostEntry("www.google.com");
                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// validate EmailId and return string error message(if any)
        /// </summary>
        /// <param name="Value"></param>
        /// <param name="MaxLength"></param>
        /// <param name="IsRequired"></param>
        /// <returns></returns>
        public static string VerifyEmailIDWithoutMsgBox(string Value,int MaxLength = 255, bool IsRequired = true)
        {
            // Returns "" for a valid ID and otherwise a message for the caller to show. Unlike
            // VarifyEMailID, a blank value is always reported here.
            if (Value == null || Value.Length == 0)
            {
                return "Email ID is blank. Please check.";
            }
            if (Value.Length > MaxLength)
            {
                return "Check Email ID.";
            }
            // Only letters, digits, hyphen, underscore, @ and dot pass, so an ID containing '+' or
            // a space is rejected at this step.
            if (!Regex.IsMatch(Value, "^[-A-Za-z0-9_@.]+$"))
            {
                return "Invalid character in the E-Mail ID. Only(A-Z,a-z,_,0-9,@,.)is valid.";
            }
            int pos = Value.IndexOf('@');
            if (pos <= 0 | pos >= Value.Length - 3)
            {
                return "Enter valid E-Mail ID";
            }
            // A second @ anywhere after the first is rejected.
            if (Value.IndexOf('@', pos + 1) >= 0)
            {
                return "Enter valid E-Mail ID";
            }
            int pos_dot = Value.LastIndexOf('.');
            if (pos_dot < 0 | pos_dot <= pos + 1)
            {
                return "Enter valid E-Mail ID";
            }
            return "";
        }

        /// <summary>
        /// Verify whether EmailId is Valid or not
        /// </summary>
        /// <param name="Value"></param>
        /// <param name="MaxLength"></param>
        /// <param name="IsRequired"></param>
        /// <returns></returns>
        public static bool VarifyEMailID(string Value, int MaxLength = 255, bool IsRequired = true)
        {
            // Applies the same rules as VerifyEmailIDWithoutMsgBox but returns a bool and shows a
            // message box for most failures. A blank value passes only when IsRequired is false,
            // and an over-long value fails without any message.
            if (Value == null || Value.Length == 0)
                return IsRequired == false;
            if (Value.Length > MaxLength)
                return false;
            if (!Regex.IsMatch(Value, "^[-A-Za-z0-9_@.]+$"))
            {
                MessageBox.Show(" Invalid character in the E-Mail ID. Only(A-Z,a-z,_,0-9,@,.)is valid. ");
                return false;
            }
            int pos = Value.IndexOf('@');
            if (pos <= 0 | pos >= Value.Length - 3)
            {
                MessageBox.Show("Enter valid E-Mail ID");
                return false;
            }
            if (Value.IndexOf('@', pos + 1) >= 0)
            {
                MessageBox.Show("Enter valid E-Mail ID");
                return false;
            }
            int pos_dot = Value.LastIndexOf('.');
            if (pos_dot < 0 | pos_dot <= pos + 1)
            {
                MessageBox.Show("Enter valid E-Mail ID");
                return false;
            }
            return true;
        }

        /// <summary>
        /// Update XML
        /// </summary>
        /// <param name="sFilename"></param>
        /// <param name="sMainNode"></param>
        /// <param name="nodename"></param>
        /// <param name="values"></param>
        public static void UpdateUserOtherXML(string sFilename, string sMainNode, string nodename, string values)
        {
            // Sets one attribute on the first node matched by sMainNode. The file is decoded,
            // edited in memory, saved as plain XML and wrapped again, so unlike
            // GetInfoNodeOtherInfoXML it ends in wrapped form.
            try
            {
                File.SetAttributes(sFilename, FileAttributes.Normal);
                XmlDocument oXml = new XmlDocument();
                // DecryptData has already rewritten the file as plain XML here. If a later step
                // throws, the save and re-wrap are skipped and the file stays plain.
                DecryptData(sFilename);                
                oXml.Load(sFilename);
                XmlNodeList nodeList = oXml.SelectNodes(sMainNode);
                foreach (XmlNode node in nodeList)
                {
                    // For CDKeyAttributes paths the first node's attribute is overwritten. A node
                    // lacking the attribute throws to the catch below.
                    if (sMainNode.Contains("CDKeyAttributes"))
                    {
                        if (node.Attributes[nodename].Name == nodename)
                        {
                            node.Attributes[nodename].InnerText = values;
                            break;
                        }
                    }
                    else
                    {
                        // A UsersAttribute value is treated as a colon-separated list. E.g. "u1"
                        // plus "u2" becomes "u1:u2", while adding "u1" again, or any substring of
                        // the stored text such as "u", leaves it unchanged.
                        if (node.Attributes[nodename].Name == "UsersAttribute")
                        {
                            if (node.Attributes[nodename].InnerText == "")
                            {
                                node.Attributes[nodename].InnerText = values;
                                break;
                            }
                            else
                            {
                                // An empty values clears the list; the Contains check that follows
                                // is then true for "", so the loop stops with the attribute left
                                // empty.
                                if (values == "")
                                    node.Attributes[nodename].InnerText = "";
                                if (node.Attributes[nodename].InnerText.Contains(values))
                                {
                                    break;
                                }
                                else
                                {
                                    node.Attributes[nodename].InnerText = node.Attributes[nodename].InnerText + ":" + values;
                                    break;
                                }
                            }
                        }
                        else
                        {
                            // Every other attribute name is simply overwritten on the first
                            // matching node.
                            if (node.Attributes[nodename].Name == nodename)
                            {
                                node.Attributes[nodename].InnerText = values;
                                break;
                            }
                        }
                    }
                }
                // The order matters: EncryptData reads the saved plain text from disk, so wrapping
                // before this Save would leave the file unwrapped.
                oXml.Save(sFilename);               
                EncryptData(sFilename);
            }
            catch (Exception ex)
            {
                StackTrace trace = new StackTrace(ex, true);
                StackFrame frame = new StackFrame();
                trace.GetFrame(2);
                WriteLog("Error0009 = " + ex.Message.ToString() + " : Methodname = " + frame.GetMethod().Name.ToString() + " : Linenumber = " + frame.GetFileLineNumber().ToString(), "");
            }
        }

        /// <summary>
        /// Get Volume Serial 
        /// </summary>
        /// <param name="strDriveLetter"></param>
        /// <returns></returns>
        public static string GetVolumeSerial(string strDriveLetter = "C")
        {
            // Looks up the WMI Win32_LogicalDisk entry whose device id is the drive letter plus a
            // colon, e.g. "C:". A missing drive or a null serial throws, which is caught and
            // turned into "".
            ManagementObject dsk = new ManagementObject();
            string strVolSerial;
            try
            {
                dsk = new ManagementObject(@"win32_logicaldisk.deviceid=""" + strDriveLetter + ":\"");                
                dsk.Get();
                strVolSerial = dsk["VolumeSerialNumber"].ToString();
            }
            catch (System.Exception exc)
            {
                strVolSerial = string.Empty.ToString();
            }
            return strVolSerial;
        }

        /// <summary>
        /// Get Mother BoardID
        /// </summary>
        /// <returns></returns>
        public static string GetMotherBoardID()
        {
            // With several baseboard entries, the last one's serial is kept. Failures are
            // swallowed without logging and leave "".
            string serial = string.Empty;
            try
            {
                ManagementObjectSearcher searcher = new ManagementObjectSearcher(new SelectQuery("Win32_BaseBoard"));
                foreach (ManagementObject board in searcher.Get())
                    serial = board["SerialNumber"].ToString();
            }
            catch (System.Exception exc)
            {
            }
            return serial;
        }

        /// <summary>
        /// Get Processor ID
        /// </summary>
        /// <returns></returns>
        public static string GetProcessorId()
        {
            // No exception handling here, so a WMI failure or a null processorId reaches the
            // caller. With several processors, the last one enumerated sets the result.
            string procId = string.Empty;
            ManagementObjectSearcher searcher = new ManagementObjectSearcher(new SelectQuery("Win32_processor"));
            foreach (ManagementObject mo in searcher.Get())
                procId = mo["processorId"].ToString();
            return procId;
        }

        /// <summary>
        /// Get Machine Name.
        /// </summary>
        /// <returns></returns>
        public static string getmachine_name()
        {
            // Returns the DNS host name, or "" after logging Error0010.
            try
            {
                return Dns.GetHostName();
            }
            catch (Exception ex)
            {
                StackTrace trace = new StackTrace(ex, true);
                StackFrame frame = new StackFrame();
                trace.GetFrame(2);
                WriteLog("Error0010 = " + ex.Message.ToString() + " : Methodname = " + frame.GetMethod().Name.ToString() + " : Linenumber = " + frame.GetFileLineNumber().ToString(), "");
                return "";
            }
        }

        /// <summary>
        /// Decrypt String
        /// </summary>
        /// <param name="sData"></param>
        /// <returns></returns>
        public static string DecryptString(string sData)
        {
            // Reverses EncryptData's format: seven characters are cut from each end, and the
            // middle is base64-decoded and read as UTF-8. Input shorter than 14 characters or with
            // invalid base64 throws to the caller.
            sData = sData.Substring(7, sData.Length - 14);
            System.Text.UTF8Encoding encoder = new System.Text.UTF8Encoding();
            System.Text.Decoder utf8Decode = encoder.GetDecoder();
            byte[] todecode_byte = Convert.FromBase64String(sData);
            int charCount = utf8Decode.GetCharCount(todecode_byte, 0, todecode_byte.Length);
            // The buffer is one character longer than the decoded count, so the returned string
            // ends with one extra '\0' character.
            char[] decoded_char = new char[charCount + 1];
            utf8Decode.GetChars(todecode_byte, 0, todecode_byte.Length, decoded_char, 0);
            return new String(decoded_char);
        }

        /// <summary>
        /// Decrypt 
        /// </summary>
        /// <param name="stringToDecrypt"></param>
        /// <param name="sEncryptionKey"></param>
        /// <returns></returns>
        public string Decrypt(string stringToDecrypt, string sEncryptionKey)
        {
            // Expects base64 text produced by Encrypt with the same key string. A wrong key, bad
            // padding or invalid base64 is logged as Error0025, and "" is returned.
            int length = stringToDecrypt.Length;
            byte[] inputByteArray = new Byte[0];
            Array.Resize(ref inputByteArray, length);
            try
            {
                // Stores the key bytes in the instance field, which then keeps them after this
                // call.
                key = System.Text.Encoding.UTF8.GetBytes(sEncryptionKey);
                DESCryptoServiceProvider des = new DESCryptoServiceProvider();
                inputByteArray = Convert.FromBase64String(stringToDecrypt);
                System.IO.MemoryStream ms = new System.IO.MemoryStream();
                CryptoStream cs = new CryptoStream(ms, des.CreateDecryptor(key, IV), CryptoStreamMode.Write);
                cs.Write(inputByteArray, 0, inputByteArray.Length);
                // FlushFinalBlock processes the last block and strips its padding; without it the
                // final block's plaintext would be missing from ms.
                cs.FlushFinalBlock();
                System.Text.Encoding encoding = System.Text.Encoding.UTF8;
                return encoding.GetString(ms.ToArray());
            }
            catch (Exception ex)
            {
                WriteLog("Error0025 = " + ex.Message.ToString(), "");
            }
            return "";
        }

        /// <summary>
        /// Encrypt
        /// </summary>
        /// <param name="stringToEncrypt"></param>
        /// <param name="sEncryptionKey"></param>
        /// <returns></returns>
        public string Encrypt(string stringToEncrypt, string sEncryptionKey)
        {
            try
            {
                // UTF-8 bytes are DES-encrypted with the caller's key and the shared IV, then
                // base64-encoded. E.g. a 5-byte string pads to one 8-byte block, which becomes 12
                // base64 characters.
                byte[] inputByteArray = System.Text.Encoding.UTF8.GetBytes(stringToEncrypt);
                DESCryptoServiceProvider des = new DESCryptoServiceProvider();
                byte[] keyBytes = System.Text.Encoding.UTF8.GetBytes(sEncryptionKey);
                System.IO.MemoryStream ms = new System.IO.MemoryStream();
                CryptoStream cs = new CryptoStream(ms, des.CreateEncryptor(keyBytes, IV), CryptoStreamMode.Write);
                cs.Write(inputByteArray, 0, inputByteArray.Length);
                cs.FlushFinalBlock();
                return Convert.ToBase64String(ms.ToArray());
            }
            catch (Exception ex)
            {
                WriteLog("Error0026 = " + ex.Message.ToString(), "");
            }
            return "";
        }

        /// <summary>
        /// Decrypt Data
        /// </summary>
        /// <param name="XMLFilePath"></param>
        /// <returns></returns>
        public static bool DecryptData(string XMLFilePath)
        {
            // Only paths whose lower-case text contains "info" are processed. Any other path
            // returns true untouched, so callers can pass every XML file through here.
            if (XMLFilePath.ToLower().Contains("info") == false)
                return true;
            // Runs first so that a deleted product-info file is copied back from strProductInfoBkp
            // before it is read.
            RestoreProductInfo();
            try
            {
                string fileText = File.ReadAllText(XMLFilePath);
                // Raw text containing UsersAttribute is taken as plain XML and is wrapped first,
                // so the decode below always works on the wrapped form. Plain files without that
                // text reach the decode as they are.
                if (fileText.Contains("UsersAttribute"))
                {
                    EncryptData(XMLFilePath);
                    fileText = File.ReadAllText(XMLFilePath);
                }
                // Cuts the seven-character marker at each end that EncryptData adds. E.g. a
                // 54-character file leaves its middle 40 base64 characters.
                fileText = fileText.Substring(7, fileText.Length - 14);
                System.Text.UTF8Encoding encoder = new System.Text.UTF8Encoding();
                System.Text.Decoder utf8Decode = encoder.GetDecoder();
                byte[] todecode_byte = Convert.FromBase64String(fileText);
                int charCount = utf8Decode.GetCharCount(todecode_byte, 0, todecode_byte.Length);
                char[] decoded_char = new char[charCount + 1];
                utf8Decode.GetChars(todecode_byte, 0, todecode_byte.Length, decoded_char, 0);
                string result = new String(decoded_char);
                File.SetAttributes(XMLFilePath, FileAttributes.Normal);
                XmlDocument doc = new XmlDocument();
                // The decoded text is parsed and saved over the file, so the file on disk becomes
                // plain XML written by XmlDocument.
                doc.InnerXml = result;
                doc.Save(XMLFilePath);
                return true;
            }
            catch (Exception ex)
            {
                StackTrace trace = new StackTrace(ex, true);
                StackFrame frame = new StackFrame();
                trace.GetFrame(2);
                WriteLog("Error0011 = " + ex.Message.ToString() + " : Methodname = " + frame.GetMethod().Name.ToString(), "");
                // On any failure the .bkp copy is restored over the file. True is then returned
                // even though this decode failed, and false only when no backup exists or the
                // restore itself fails.
                if (!OverWriteProductInfoIfCroupted(XMLFilePath))
                    return false;
                return true;
            }
        }

        /// <summary>
        /// Encrypt Data
        /// </summary>
        /// <param name="XMLFilePath"></param>
        /// <returns></returns>
        public static bool EncryptData(string XMLFilePath)
        {
            // Runs before the "info" filter and outside the try, so a missing file throws to the
            // caller even for paths this method would otherwise skip.
            File.SetAttributes(XMLFilePath, FileAttributes.Normal);
            if (XMLFilePath.ToLower().Contains("info") == false)
                return true;
            try
            {
                string strFileTemp = File.ReadAllText(XMLFilePath).Trim();
                // An already wrapped file is left as it is, so extra calls do no harm. Text
                // shorter than seven characters throws here and is logged, giving false.
                if (strFileTemp.Substring(0, 7).Contains("G$H01L2"))
                {                        
                    return true;
                }

                byte[] bytes = new byte[strFileTemp.Length + 1];
                bytes = System.Text.Encoding.UTF8.GetBytes(strFileTemp);
                string encodedText = Convert.ToBase64String(bytes);
                File.SetAttributes(XMLFilePath, FileAttributes.Normal);
                // Writes a seven-character prefix, the base64 of the trimmed UTF-8 text, and a
                // seven-character suffix. E.g. 30 bytes of XML become 40 base64 characters and a
                // 54-character file; leading and trailing whitespace is not kept.
                File.WriteAllText(XMLFilePath, "G$H01L2"+ encodedText + "X#45YR0");
                return true;
            }
            catch (Exception ex)
            {
                StackTrace trace = new StackTrace(ex, true);
                StackFrame frame = new StackFrame();
                trace.GetFrame(2);
                WriteLog("Error0012 = " + ex.Message.ToString() + " : Methodname = " + frame.GetMethod().Name.ToString() + " : Linenumber = " + frame.GetFileLineNumber().ToString(), "");
                return false;
            }
        }

        /// <summary>
        /// Appends sText to ActivationErrLog.txt in TempPath; given a stack trace st, the line number
        /// found in it and the time go before the text.
        /// </summary>
        /// <param name="sText"></param>
        /// <param name="st"></param>
        public static void WriteLog(string sText, string st = "")
        {
            try
            {
                // With a stack trace given, its third line is searched for "vb:line" followed by a
                // number. That number and the current time, each followed by "#  ", then go before
                // the text. When no such number is found, the line starts with "#  ".
                if (st.Trim() != "")
                {

                    string[] stackLines = st.Split(new string[] { System.Environment.NewLine }, StringSplitOptions.None);
                    // A trace with fewer than three lines throws here, and the message then goes
                    // only to the Trace output.
                    st = stackLines[2].Substring(7, stackLines[2].Length - 7);
                    sText = Regex.Match(st, @"vb:line+\s+(?<line>\d+)",
                    RegexOptions.IgnoreCase).Value.Replace("vb:line ", "") + "#  " + System.DateTime.Now.ToString() + "#  " + sText;
                    
                }
                // The folder is created only when the log file is absent; CreateDirectory does
                // nothing when the folder already exists.
                if (File.Exists(Global.TempPath + "\\ActivationErrLog.txt") == false)
                {
                    Directory.CreateDirectory(Global.TempPath);
                    File.SetAttributes(Global.TempPath, FileAttributes.Normal);
                }
                // AppendText creates the log file when it is missing and otherwise adds to its
                // end.
                TextWriter tw = File.AppendText(Global.TempPath + "\\ActivationErrLog.txt");
                tw.WriteLine(sText);
                tw.Flush();
                tw.Close();
            }
            catch (Exception ex)
            {
                // A failure while logging is reported through Trace rather than thrown, so callers
                // in their own catch blocks are not interrupted.
                StackTrace trace = new StackTrace(ex, true);
                StackFrame frame = new StackFrame();
                trace.GetFrame(2);
                Trace.WriteLine("Error0013 = " + ex.Message.ToString() + " : Methodname = " + frame.GetMethod().Name.ToString() + " : Linenumber = " + frame.GetFileLineNumber().ToString(), "");
            }
        }

        /// <summary>
        /// Restore ProductInfo
        /// </summary>
        /// <returns></returns>
        public static bool RestoreProductInfo()
        {
            // Copies strProductInfoBkp over strProductInfoPath only when the backup exists and the
            // product-info file does not. True means a copy was made, so false covers both
            // "nothing to do" and a failed copy.
            try
            {
                if (File.Exists(strProductInfoBkp))
                {
                    if (File.Exists(strProductInfoPath) == false)
                    {
                        // Passing Environment.StackTrace makes WriteLog put a line number and the
                        // time before these messages.
                        WriteLog("Trying to Restore Products Information.",Environment.StackTrace);
                        try
                        {
                            File.Copy(strProductInfoBkp, strProductInfoPath, true);
                            WriteLog("Restore of Products Information complete.", Environment.StackTrace);
                            return true;
                        }
                        catch (Exception ex)
                        {
                            StackTrace trace = new StackTrace(ex, true);
                            StackFrame frame = new StackFrame();
                            trace.GetFrame(2);
                            WriteLog("Error0014 = " + ex.Message.ToString() + " : Methodname = " + frame.GetMethod().Name.ToString() + " : Linenumber = " + frame.GetFileLineNumber().ToString(), "");
                            WriteLog("Restore of Products Information failed.", Environment.StackTrace);
                            return false;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                StackTrace trace = new StackTrace(ex, true);
                StackFrame frame = new StackFrame();
                trace.GetFrame(2);
                WriteLog("Error0015 = " + ex.Message.ToString() + " : Methodname = " + frame.GetMethod().Name.ToString() + " : Linenumber = " + frame.GetFileLineNumber().ToString(), "");
            }
            return false;
        }
    }
}
