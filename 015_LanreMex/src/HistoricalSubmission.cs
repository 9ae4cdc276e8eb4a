/*
 * Describes one saved submission file using facts taken from its path. The file name starts with a
 * 13-character timestamp, a separator and a 36-character GUID; the parent folder is the yyyyMM
 * period and the grandparent folder is the tax registration number. Each getter works its value
 * out from the path again on every read. On failure it logs, stores the exception in Exception,
 * clears IsValid (except SubmissionStatus) and returns a default. The constructor reads the
 * derived properties once, so validity is known straight after construction.
 */
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using LanreMex.Interfaces;

namespace LanreMex
{
    public class HistoricalSubmission
    {
        #region Constructors
        /// <summary>
        /// Cuts the name at fixed positions: for "20180405_1432 &lt;guid&gt; ...", characters 0-12
        /// give the timestamp and, after the separator at 13, characters 14-49 give the GUID. A
        /// name shorter than 50 characters makes Substring throw out of the constructor.
        /// </summary>
        public HistoricalSubmission(string originalFileName)
        {
            OriginalFileName = originalFileName;
            _whenSubmittedString = Path.GetFileName(OriginalFileName)
                .Substring(0, "yyyyMMdd_HHmm".Length);
            _submissionIDString = Path.GetFileName(OriginalFileName)
                .Substring("yyyyMMdd_HHmm".Length + 1, 36);

            // Reading each getter runs its parse now, so failures set IsValid and Exception; the
            // values themselves are discarded.
            var unused1 = TaxRegistrationNumber;
            var unused2 = WhenSubmittedDateTime;
            var unused3 = SubmissionPeriodDateTime;
            var unused4 = SubmissionID;
            var unused5 = SubmissionStatus;
        }
        #endregion Constructors

        #region Public Properties
        public string OriginalFileName { get; private set; }

        public string TaxRegistrationNumber
        {
            get
            {
                var retVal = string.Empty;
                try
                {
                    var originalFileNameDirInfo = new DirectoryInfo(OriginalFileName);
                    // Go up the tree
                    var taxRegistrationNumberDirInfo = originalFileNameDirInfo.Parent.Parent;
                    retVal = taxRegistrationNumberDirInfo.Name;
                }
                catch (Exception ex)
                {
                    _logger.Error($"There was a problem reading the tax registration number. Exception = {ex.Message}");
                    Exception = ex;
                    IsValid = false;
                }

                return retVal;
            }
        }

        public DateTime SubmissionPeriodDateTime
        {
            get
            {
                var retVal = DateTime.MinValue;
                try
                {
                    var originalFileNameDirInfo = new DirectoryInfo(OriginalFileName);
                    // Go up the tree
                    var periodDirInfo = originalFileNameDirInfo.Parent;
                    // A folder named 201804 parses to 1 April 2018 at midnight; any other shape
                    // throws and leaves DateTime.MinValue.
                    retVal = DateTime.ParseExact(periodDirInfo.Name, "yyyyMM", CultureInfo.InvariantCulture);
                }   
                catch (Exception ex)
                {
                    _logger.Error($"There was a problem reading the saved submission folders. SubmissionPeriodDateTime = {OriginalFileName}, Exception = {ex.Message}");
                    Exception = ex;
                    IsValid = false;
                }

                return retVal;
            }
        }

        /// <summary>
        /// Parses the folder again on every read, so a bad folder logs again and gives year 1.
        /// </summary>
        public int SubmissionPeriodYear
        {
            get { return SubmissionPeriodDateTime.Year; }
        }

        public int SubmissionPeriodMonth
        {
            get { return SubmissionPeriodDateTime.Month; }
        }

        public DateTime WhenSubmittedDateTime
        {
            get
            {
                var retVal = DateTime.MinValue;
                try
                {
                    // "20180405_1432" parses to 5 April 2018 at 14:32.
                    retVal = DateTime.ParseExact(WhenSubmittedString, "yyyyMMdd_HHmm", CultureInfo.InvariantCulture);
                }
                catch (Exception ex)
                {
                    _logger.Error($"There was a problem reading the saved submission files. OriginalFileName = {OriginalFileName}, Exception = {ex.Message}");
                    Exception = ex;
                    IsValid = false;
                }

                return retVal;
            }
        }
        
        public SubmissionResponse.Status SubmissionStatus
        {
            get
            {
                // Unknown stands for "no response file found or its status word was not
                // recognised".
                var retVal = SubmissionResponse.Status.Unknown;
                try
                {
                    // Matches response files that share this submission's timestamp and GUID, with
                    // any word before the Response.xml suffix.
                    var file = $"{WhenSubmittedString} {SubmissionIDString} *Response.xml";
                    var inputFileDirInfo = new DirectoryInfo(OriginalFileName);
                    // Go up the tree
                    var periodDirectory = inputFileDirInfo.Parent.FullName;
                    var files = Directory.GetFiles(periodDirectory, file, SearchOption.TopDirectoryOnly);
                    // First throws when no file matches; the catch then keeps Unknown and sets
                    // Exception, but leaves IsValid unchanged.
                    var fileName = Path.GetFileName(files.First());
                    // Remove everything but the status
                    fileName = fileName.ToLower()
                        .Replace(WhenSubmittedString, string.Empty)
                        .Replace(SubmissionID, string.Empty)
                        .Replace("Response.xml".ToLower(), string.Empty)
                        .Trim();

                    SubmissionResponse.Status result;
                    // The name is lowercased before the removals, and SubmissionID comes from
                    // Guid.ToString, which is lowercase, so it still matches. What remains, e.g.
                    // "xyz" from "... Xyz Response.xml", is parsed ignoring case; an unrecognised
                    // word keeps Unknown.
                    if (Enum.TryParse(fileName, true, out result))
                    {
                        retVal = result;
                    }
                }
                catch (Exception ex)
                {
                    _logger.Error($"There was a problem reading the submission status from the response file. Exception = {ex.Message}");
                    Exception = ex;
                }

                return retVal;
            }
        }

        public string SubmissionID
        {
            get
            {
                var retVal = Guid.Empty;
                try
                {
                    // Format D needs 32 hex digits in hyphenated groups, 36 characters, the same
                    // width the constructor cuts. On failure the string form of Guid.Empty is
                    // returned.
                    retVal = Guid.ParseExact(SubmissionIDString, "D");
                }
                catch (Exception ex)
                {
                    _logger.Error($"There was a problem reading the saved submission files. OriginalFilename = {OriginalFileName}, Exception = {ex.Message}");
                    Exception = ex;
                    IsValid = false;
                }

                return retVal.ToString();
            }
        }
        #endregion Public Properties

        #region Private Backing Fields
        private string _whenSubmittedString = string.Empty;
        private string _submissionIDString = string.Empty;
        /// <summary>
        /// Starts true and is only ever cleared, by a failing getter; nothing sets it back.
        /// </summary>
        private bool _isValid = true;
        /// <summary>
        /// Holds the most recent failure; each failing getter overwrites it.
        /// </summary>
        private Exception _exception;
        #endregion Private Backing Fields

        #region Private Static Fields
        private static readonly Logger _logger = Logger.CreateLogger(typeof(HistoricalSubmission));
        #endregion Private Static Fields

        #region Public Properties

        public string WhenSubmittedString
        {
            get { return _whenSubmittedString; }
            private set { _whenSubmittedString = value; }
        }

        public string SubmissionIDString
        {
            get { return _submissionIDString; }
            private set { _submissionIDString = value; }
        }

        public bool IsValid
        {
            get { return _isValid; }
            private set { _isValid = value; }
        }

        public Exception Exception
        {
            get { return _exception; }
            private set { _exception = value; }
        }
        #endregion Public Properties
    }
}
