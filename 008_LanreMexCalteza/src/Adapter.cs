using System;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.IO;
using System.Security.Cryptography;
using System.Text;
using System.Windows.Forms;
using System.Xml.Serialization;

using LanreMex.Interfaces;

namespace LanreMex.Calteza
{
    /// <summary>
    /// Adapter for accessing a Sage 1000 (Line 500) company's data.
    /// </summary>
    [InheritedExport()]
    public class Adapter : IAdapter
    {
        //
        // Public constants.

        /// <summary>
        /// The name of the proxy (target) type that this module supports.
        /// </summary>
        public const string ProxyTypeName = "Sage 1000/Line 500";

        //
        // Private data.. for local file adapter

        TaxReturn taxReturn;

        /// <summary>
        /// The logger object to be used by this class.
        /// </summary>
        private Logger _logger = Logger.CreateLogger("LanreMex.Calteza.Adapter");

        /// <summary>
        /// Define Adapter for Local file Adapter
        /// </summary>
        public Adapter()
        {
            //Check for file
            String dataFolder = GenerateDataFolderPath();
            var fileName = Path.Combine(dataFolder, "Submission.xml");
            if (!File.Exists(fileName))
            {
                return;
            }
            string contents = DecryptFileToString(fileName,"{SUBMISSION-FILE-KEY-PLACEHOLDER}");
            if(contents==null )
            {
                return;
            }
            //Parse file into VATReturn object
          
                taxReturn = new TaxReturn();
                XmlSerializer ser = new XmlSerializer(typeof(TaxReturn));
                StringReader rdr = new StringReader(contents);
                taxReturn = (TaxReturn)ser.Deserialize(rdr);
            }

        

        //
        // IAdapter implementation.
        //

        /// <summary>
        /// Gets the description of the product.
        /// </summary>
        /// <value>
        /// The description of the product.
        /// </value>
        public string ProductDescription
        {
            get { return taxReturn.Product + " v" + taxReturn.Version + " " + taxReturn.ServicePack; }
        }
        

        /// <summary>
        /// Gets the version of the product.
        /// </summary>
        /// <value>
        /// The version of the product.
        /// </value>
        public string ProductVersion
        {
            get { return taxReturn.Product + " v" + taxReturn.Version + " " + taxReturn.ServicePack; }
        }

        /// <summary>
        /// Gets the name of the module that this adapter uses for checking licences.
        /// </summary>
        /// <value>
        /// The name of the module that this adapter uses for checking licences.
        /// </value>
        public string LicenceModuleName
        {
            get { return "QuaviTia.MMD.MTDBridgeUtility.Calteza.Line500"; }
        }

        /// <summary>
        /// Gets the name of the proxy (target) type that is handled by this adapter.
        /// </summary>
        /// <value>
        /// The name of the type of the proxy.
        /// </value>
        public string ProxyType
        {
            get { return ProxyTypeName; }
        }

        public IEnumerable<AvailableCompany> GetAvailableCompanies()
        {
            List<AvailableCompany> retObj = new List<AvailableCompany>();
            if (taxReturn != null)
            {
                retObj.Add(new AvailableCompany() { CompanyName = taxReturn.CompanyName, Identifier = (1) });
            }
            else
            {
                TypeInitializationException ex = new TypeInitializationException("TypeInitializationException", new Exception("Failed to find Tax Return Details"));
                HandleException(ex, "GetAvailableCompanies");
            }
            return retObj;
        }


        public CompanyVATPeriods GetCompanyVATPeriods(AvailableCompany availableCompany)
        {
            CompanyVATPeriods retObject = new CompanyVATPeriods();
            if (taxReturn != null)
            {
                retObject.AvailableCompany = availableCompany;
                retObject.CompanyName = taxReturn.CompanyName;
                retObject.TaxRegistrationNumber = taxReturn.TaxRegistrationNumber;
                List<VATPeriod> vatPeriods = new List<VATPeriod>();
                vatPeriods.Add(new VATPeriod()
                {
                    Identifier = 1,
                    StartDate = taxReturn.StartDate,
                    EndDate = taxReturn.EndDate,
                    IsSubmitted = false
                });
                retObject.VATPeriods = vatPeriods;
            }
            return retObject;
        }


        public CompanyVATReturnBoxes GetCompanyVATReturn(AvailableCompany availableCompany, VATPeriod vatPeriod)
        {
            return CreateVATReturn(availableCompany, vatPeriod);
        }

        private CompanyVATReturnBoxes CreateVATReturn(AvailableCompany company, VATPeriod period)
        {
            CompanyVATReturnBoxes vatReturnBoxes = new CompanyVATReturnBoxes();
            if (taxReturn != null)
            {
                vatReturnBoxes.Box1 = taxReturn.Box1;
                vatReturnBoxes.Box2 = taxReturn.Box2;
                vatReturnBoxes.Box3 = taxReturn.Box3;
                vatReturnBoxes.Box4 = taxReturn.Box4;
                vatReturnBoxes.Box5 = taxReturn.Box5;
                vatReturnBoxes.Box6 = taxReturn.Box6;
                vatReturnBoxes.Box7 = taxReturn.Box7;
                vatReturnBoxes.Box8 = taxReturn.Box8;
                vatReturnBoxes.Box9 = taxReturn.Box9;
            }
            return vatReturnBoxes;
        }

        /// <summary>
        /// Writes the result of the submission for the specified company and VAT period to the results file.
        /// </summary>
        /// <param name="availableCompany">The company.</param>
        /// <param name="vatPeriod">The vat period.</param>
        /// <param name="submissionResponse">The submission response data.</param>
        public void SetSubmissionResponse(AvailableCompany availableCompany, VATPeriod vatPeriod, SubmissionResponse submissionResponse)
        {
            String resultString = "";
            switch (submissionResponse.OnlineSubmissionStatus)
            {
                case SubmissionResponse.Status.Successful:
                    resultString = String.Format("Successful Submission\n\n{0}\n{1}\n{2}\n{3}", "ChargeRefNumber:" + submissionResponse.ChargeRefNumber,
                        "FormBundleNumber:" + submissionResponse.FormBundleNumber,
                        "PaymentIndicator:" + submissionResponse.PaymentIndicator,
                        "ProcessingDateTime:" + submissionResponse.ProcessingDateTime.ToString()
                        );
                    break;

                case SubmissionResponse.Status.Cancelled:
                    resultString = "Submission Cancelled.";
                    break;

                case SubmissionResponse.Status.Failed:
                    resultString = "Submission Failed.";
                    break;
            }
            //write to results
            String dataFolder = GenerateDataFolderPath();
            var resultsFile = Path.Combine(dataFolder, "Results.txt");
            using (StreamWriter file = new StreamWriter(resultsFile, false))
            {
                file.WriteLine(resultString);
            }
            
        }


        /// <summary>
        /// Closes this adapter.
        /// </summary>
        public void Close()
        {
            _logger.Debug("Close()");
        }

        /// <summary>
        /// Releases this adapter.
        /// </summary>
        /// <param name="company">The company to close.</param>
        public void Close(AvailableCompany company)
        {
            _logger.Debug("Close(AvailableCompany)");
        }

        
        private string GenerateDataFolderPath()
        {
            //Generate the folder
            var workingDirectoryName = String.Format(@"Sage\MTDTemp\");
            var localAppData = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData);
            var workingDirectory = Path.Combine(localAppData, workingDirectoryName);
            Directory.CreateDirectory(workingDirectory);
            return workingDirectory;
        }

        /// <summary>
        /// Decrypts the contents of a file using the provided key.
        /// </summary>
        /// <param name="inputFile">Name of file to be decrypted</param>
        /// <param name="key">key used in encryption</param>
        /// <returns>Decrypted string</returns>
        private string DecryptFileToString(string inputFile, string key)
        {
            try
            {

                byte[] salt = System.Text.Encoding.Unicode.GetBytes(key);


                var pdb = new Rfc2898DeriveBytes(key, salt);


                RijndaelManaged aesAlg = new RijndaelManaged();
                aesAlg.Padding = PaddingMode.ANSIX923;
                aesAlg.Key = pdb.GetBytes(aesAlg.KeySize / 8);
                aesAlg.IV = pdb.GetBytes(aesAlg.BlockSize / 8);
                ICryptoTransform decryptor = aesAlg.CreateDecryptor();
                FileStream fsCrypt = new FileStream(inputFile, FileMode.Open, FileAccess.Read);
                CryptoStream csCrypt = new CryptoStream(fsCrypt, decryptor, CryptoStreamMode.Read);
                byte[] contents = new byte[fsCrypt.Length];
                int bytesRead = csCrypt.Read(contents, 0, (int)fsCrypt.Length);
                aesAlg.Clear();
                csCrypt.Close();
                fsCrypt.Close();
                return ASCIIEncoding.ASCII.GetString(contents);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Decryption Failed!", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                return null;
            }
        }



        //
        // Helper methods.
        //

        /// <summary>
        /// Handles any exceptions that are thrown when executing the specified method.
        /// </summary>
        /// <param name="ex">The exception.</param>
        /// <param name="method">The name of the method that threw the exception.</param>
        protected void HandleException(Exception ex, string method)
        {
            _logger.Error(method + ", error: " + ex.ToString());

            // Determine if the exception is of a known type.
            if (ex is TypeInitializationException)
            {
                // Create an adapter exception with the specified inner exception.
                throw new AdapterException("Failed to initialise Sage 1000.", ex.InnerException);
            }

            // Rethrow the exception which was of an unrecognised type.
            throw ex;
        }

        /// <summary>
        /// Determines whether the licence version is valid for the version of the proxy target.
        /// </summary>
        /// <param name="licenceVersion">The licence version.</param>
        /// <returns>0 if the licence version is valid for the target version, -1 otherwise.</returns>
        public int LicenceCompareVersion(string licenceVersion)
        {
            
            int versionCheck = 0;
            if (licenceVersion != "1.00")
            {
                switch (taxReturn.Version.Trim())
                {
                    case "5.0":
                    case "5.5":
                    case "6.0":
                    case "7.0":
                    case "2.0":
                    case "2.1":
                    case "2.2":
                        if (licenceVersion.Equals("5000.01"))
                            versionCheck = 0;
                        else
                            versionCheck = -1;
                        break;
                    case "7.1":
                    case "2.3":
                    case "3.0":
                    case "4.0":
                        versionCheck = 0;
                        break;
                    default:
                        versionCheck = -1;
                        break;
                }
            }
            return versionCheck;
        }

    }
}
