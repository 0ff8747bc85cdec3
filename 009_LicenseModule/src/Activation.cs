/*
 * Keeps the licensing state as static fields that are shared process-wide: registration and
 * product-mode flags, the purchase link, the entry assembly's name and version, and activation
 * details. Instance methods open a frmLicense form. DoActivation shows the form modally and then
 * reports whatever bRegisteredUser holds once the form closes. ShowLicenceInfo and
 * GetMultiUserCount each build a fresh form and hand work to it, keeping the form in fEval.
 */
using System;

using LogicNP.CryptoLicensing;
using System.Reflection;

using System.Net.Sockets;
using System.Management;
using System.Windows.Forms;
using System.Data.OleDb;
using Microsoft.Win32;
using System.Security.AccessControl;
using System.Security.Cryptography;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace LicenseModule
{
    public class Activation
    {
        /// <summary>
        /// Each of the three methods replaces this with a new form. Only DoActivation disposes it
        /// and sets it back to null.
        /// </summary>
        public frmLicense fEval;

        #region Public Static Properties
        /// <summary>
        /// Static initializers run in the order they appear, so this must stay above AppTitleValue
        /// and AppVersionValue, which read it.
        /// </summary>
        public static System.Reflection.Assembly currentAssembly = Assembly.GetEntryAssembly();
        private static string AppTitleValue = currentAssembly.GetName().FullName;
        private static System.Version AppVersionValue = currentAssembly.GetName().Version;
        /// <summary>
        /// Copied once, when the type is first initialized. Later changes to Global.ProdId do not
        /// reach CdKeyNo.
        /// </summary>
        private static string CdKeyNoValue = Global.ProdId;
        private static bool ShowDemoLabelValue = true;
        private static string PurchaseUrlValue = null;
        /// <summary>
        /// This is static, so all Activation instances share it. DoActivation reads it only after
        /// the modal form has closed.
        /// </summary>
        public static bool bRegisteredUser = false;
        private static bool DemoRegistrationValue = false;
        private static bool CaseItrValue = false;
        private static bool CaseTDSValue = false;
        private static bool CaseItr_ExistingUserValue = false;
        private static string CaseItr_StatusValue = "";
        private static bool IsMultiUserValue = false;
        private static bool Case_eTdsValue = false;

        public static bool Case_eTds
        {
            get { return Case_eTdsValue; }
            set { Case_eTdsValue = value; }
        }

        public static bool IsMultiUser
        {
            get { return IsMultiUserValue; }
            set { IsMultiUserValue = value; }
        }

        public static string CaseItr_Status
        {
            get { return CaseItr_StatusValue; }
            set { CaseItr_StatusValue = value; }
        }

        public static bool CaseItr_ExistingUser
        {
            get { return CaseItr_ExistingUserValue; }
            set { CaseItr_ExistingUserValue = value; }
        }

        public static bool CaseItr
        {
            get { return CaseItrValue; }
            set { CaseItrValue = value; }
        }

        public static bool CaseTDS
        {
            get { return CaseTDSValue; }
            set { CaseTDSValue = value; }
        }
        public static bool DemoRegistration
        {
            get { return DemoRegistrationValue; }
            set { DemoRegistrationValue = value; }
        }
        /// <summary>
        /// The url which is should be open in the browser to buy the software.
        /// e.g. http://yoursite.com
        /// </summary>
        public static string PurchaseUrl
        {
            // Only null falls back to the built-in link. Setting PurchaseUrl to "" makes the
            // getter return "" rather than the default.
            get { return (PurchaseUrlValue != null) ? PurchaseUrlValue : "https://www.vendor.example/bookstore/product/98/6000/eproducts/compliance?subject=Compliance"; }
            set { PurchaseUrlValue = value; }
        }
        /// <summary>
        /// show the ' demo version' label on the splash screen.
        /// </summary>
        public static bool ShowDemoLabel
        {
            get { return ShowDemoLabelValue; }
            set { ShowDemoLabelValue = value; }
        }
        /// <summary>
        /// Title for the entire program.
        /// </summary>
        protected internal static string AppTitle
        {
            get { return AppTitleValue; }
            set { AppTitleValue = value; }
        }
        /// <summary>
        /// Version for the entire program.
        /// </summary>
        protected internal static Version AppVersion
        {
            get { return AppVersionValue; }
            set { AppVersionValue = value; }
        }

        public static string CdKeyNo
        {
            get { return CdKeyNoValue; }
            set { CdKeyNoValue = value; }
        }
        /// <summary>
        /// These start at zero or empty. No code in this class assigns them, so their values come
        /// from outside this class.
        /// </summary>
        public static int NoOfUsers = 0;
        public static string DateOfActivation = string.Empty;
        public static string DateOfDeactivation = string.Empty;
        public static string CdKey = string.Empty;
        public static string SerialCode = string.Empty;

        /// <summary>
        /// The same registration flag is both returned and written to RegUser, so callers can use
        /// either one.
        /// </summary>
        public bool DoActivation(ref bool RegUser)
        {

            fEval = new frmLicense();
            fEval.ShowInTaskbar = true;
            fEval.Opacity = 100;
            fEval.Visible = false;
            // ShowDialog blocks until the form closes. The registration check below therefore sees
            // the state left once the form is closed.
            fEval.ShowDialog();

            // Both branches dispose the form, clear fEval and copy the flag. The else branch also
            // writes false back to the shared flag.
            if (bRegisteredUser)
            {
                fEval.Dispose();
                fEval = null;
                RegUser = bRegisteredUser;
                return true;
            }
            else
            {
                fEval.Dispose();
                fEval = null;
                bRegisteredUser = false;
                RegUser = bRegisteredUser;
                return false;
            }
        }
        #endregion

        #region Public Methods

        /// <summary>
        /// This method will manually check all the license activation information needed for the application;
        /// </summary>
        public void ShowLicenceInfo()
        {
            fEval = new frmLicense();
            fEval.ShowInTaskbar = true;
            fEval.Opacity = 100;
            fEval.Visible = false;
            // The calls after this one run only once the modal form has returned. The form object
            // stays referenced in fEval.
            fEval.ShowDialog();
            fEval.Visible = true;
            fEval.LicenceInformation();
            fEval.BringToFront();
        }
        public int GetMultiUserCount(string LicenceCode)
        {
            fEval = new frmLicense();
            // The count is stored in Global.MultiUserCount and also returned, so later readers of
            // Global see the value from the most recent call.
            Global.MultiUserCount = fEval.GetMultiUserCount(LicenceCode);
            return Global.MultiUserCount;
        }
        #endregion



    }
}
