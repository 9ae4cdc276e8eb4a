/*
 * Loads a company record, its VAT periods and VAT return figures through a shared web service
 * wrapper, and reports submission outcomes back to it. Each remote call follows the same pattern:
 * clear the wrapper's CleesParam key list, add the key values, then call ReadResult, ListeResult
 * or Exec. That key list is shared state that every call overwrites. The company code set by
 * initCompany is reused by getListPeriod and GetBusinessId, so initCompany or the two-argument
 * constructor has to run first. The entry number held in each period identifier is what getVatForm
 * and MajSubmission later send back, and the NotWebService methods return fixed in-memory values
 * with no remote call.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json;
using LanreMex.Interfaces;
using LanreMex.X3.webServicesX3V6;

namespace LanreMex.X3.framework
{
    class Companie
    {
       

        /// <summary>
        /// Object name passed to ReadResult and ListeResult for company lookups; the period and VAT
        /// methods pass their own fixed names instead.
        /// </summary>
        public string WebService = "COMPANIES";   
        /// <summary>
        /// Set only by the constructors that take it; the parameterless constructor leaves it null,
        /// and getListCompnies builds its result items that way.
        /// </summary>
        private WebServicesX3 ServiceWeb;
        public string code;
        public string name;
        public string shortName;
        public string vatNumber;


        public Companie()
        {
        }
            
        public Companie(WebServicesX3 _ServiceWeb)
        {
            ServiceWeb = _ServiceWeb;
        }

        public override string ToString()
        {
            return name;
        }

        /// <summary>
        /// Reads the company at once, so the web service must answer during construction.
        /// </summary>
        public Companie(string CompanyCode, WebServicesX3 _ServiceWeb)
        {
            ServiceWeb = _ServiceWeb;
            initCompany(CompanyCode);                         
        }

        /// <summary>
        /// With no argument the stored code is reused; with one, it replaces code before the read.
        /// Either way name, shortName and vatNumber are overwritten from the record read for that
        /// code.
        /// </summary>
        public void initCompany(string CompanyCode = null)
        {
            if (CompanyCode == null )
            {
                CompanyCode = this.code;
            }else
            {
                this.code = CompanyCode;
            }


            ServiceWeb.CleesParam.Clear();
            ServiceWeb.CleesParam.Add(new CAdxParamKeyValue() { key = "CPY", value = CompanyCode });
            var objCompany = ServiceWeb.ReadResult(WebService);
            // The raw VAT number goes through GesEECNUM, so any leading letter prefix is removed
            // before it is stored.
            vatNumber =  GesEECNUM((string)objCompany.CPY1_2.EECNUM);
            name = objCompany.CPY0_1.CPYNAM;
           
            shortName = objCompany.CPY0_1.CPYSHO;   
        }

        /// <summary>
        /// Returns the text after any leading letters, e.g. "AB123" stops at i=2 and gives "123".
        /// An all-letter string makes Char.IsLetter throw once i reaches the length, and null makes
        /// it throw at once; both are caught and the input is returned unchanged.
        /// </summary>
        public string GesEECNUM(string EECNUM)
        {
            try {

                int i = 0;
                    while (Char.IsLetter(EECNUM, i))
                        i++;

                return EECNUM.Substring(i);
            }catch {

            }
            return EECNUM;
        }

        //  au retour il doit passer une liste avec arrayList avec les elt results
        public ArrayList getListCompnies(string filter)
        {
            // Items are Companie objects built without a web service, holding only code and name;
            // their ToString returns the name.
            ArrayList retour = new ArrayList();       
            ServiceWeb.CleesParam.Clear();            
            // si un filtre est demand 
            if (filter.Length > 0)
            {
                // The filter is wrapped in asterisks, e.g. "north" becomes "*north*". An empty
                // filter adds no name key, and a null filter throws on Length.
                ServiceWeb.CleesParam.Add(new CAdxParamKeyValue() { key = "CPYNAM", value = "*" + filter + "*" });

            }
            // The LEG key is added on every call, filtered or not.
            ServiceWeb.CleesParam.Add(new CAdxParamKeyValue() { key = "LEG", value = "BRI" });
            foreach (var x in ServiceWeb.ListeResult(WebService, 100))
            {
                retour.Add(new Companie() { code = x.CPY, name = x.CPYNAM});
            }
            return retour;
        }

        //  liste period 
        public List<VATPeriod> getListPeriod()
        {   
            List<VATPeriod> retour = new List<VATPeriod>();
            ServiceWeb.CleesParam.Clear();
            // Depends on code having been set by initCompany or the two-argument constructor.
            ServiceWeb.CleesParam.Add(new CAdxParamKeyValue() { key = "CPY", value = code });
            var  _lists = ServiceWeb.ListeResult("MTDVFE", 100,"ENG"); 
            
            // Counts every row read, skipped ones included, so ids in the result can have gaps,
            // e.g. rows 0 to 3 with row 1 in progress give ids 0, 2 and 3.
            int i = 0;
            foreach (var _list in _lists)
            {
                bool ajouter = true;

                var s = (string)_list.C4;
                int state = 0;

                // The three known labels map to 5, 1 or 2; any other label gives 0, which triggers
                // a second read below.
                switch (s)
                {
                    case  "Completed":
                        state = 5;
                        break;
                    case "In progress":
                        state = 1;
                        break;
                    case "Validated":
                        state = 2;
                        break;
                    default:
                        state = 0;
                        break;
                }

                // lecture supplmentaire 
                if (state==0)
                {
                    // Replaces the key list with this row's entry number and reads the full entry,
                    // taking its numeric STA as the state. If that read returns null the state
                    // stays 0.
                    ServiceWeb.CleesParam.Clear();
                    ServiceWeb.CleesParam.Add(new CAdxParamKeyValue() { key = "VATENTNUM", value = (string)_list.VATENTNUM });
                    var _entry = ServiceWeb.ReadResult("MTDVFE");

                    if (_entry  != null)
                    {
                        state = _entry.VFE0_1.STA;            
                    }
                }
                bool asSubmit = false;
                
                // State 1 drops the period, state 5 keeps it marked as submitted, and 2, 0 or any
                // other number keeps it as not submitted.
                switch (state)
                {
                    case 5:
                        asSubmit = true; 
                        ajouter = true;
                        break;
                    case 1:
                        asSubmit = false;
                        ajouter = false; 
                        break;
                    case 2:
                        asSubmit = false;
                        ajouter = true; 
                        break;
                    default:
                        asSubmit = false; 
                        ajouter = true; 
                        break;  
                
                }


                var dateDebut = X3DateTime.DateTime((string)_list.DCLSTRDAT);
                var datefin = X3DateTime.DateTime((string)_list.DCLENDDAT);
                // status keeps the original C4 label even when the state came from the second
                // read.
                var _newPeriod = new VATPeriod() { StartDate = dateDebut, EndDate = datefin, Identifier = new PeriodIdentifier() { id = i, NumPeriod = "", X3Identifier = (string)_list.VATENTNUM, status = (string)_list.C4 }, IsSubmitted = asSubmit };

                if (ajouter) retour.Add(_newPeriod);
                i++;
            }
            
            // order by start date
            retour.Sort(delegate(VATPeriod x,VATPeriod y) {   return x.StartDate.CompareTo(y.StartDate); });

            // Rows come back in ascending StartDate order whatever order the service used;
            // List.Sort is not stable, so periods with equal start dates may swap.
            return retour;
        }

        /// <summary>
        /// Returns four fixed three-month periods, newest first and unsorted, with only the
        /// earliest one marked as submitted.
        /// </summary>
        public List<VATPeriod> getListPeriodsNotWebService()
        {
            List<VATPeriod> retour = new List<VATPeriod>();
            retour.Add(new VATPeriod()
            {
                StartDate = new DateTime(2017, 10, 1),
                EndDate = new DateTime(2017, 12, 31),
                IsSubmitted = false,
                Identifier = new PeriodIdentifier() { id = 4, NumPeriod = "#004", X3Identifier = "X3Code4" }
            });
            
            retour.Add(new VATPeriod()
            {
                StartDate = new DateTime(2017, 07, 01),
                EndDate = new DateTime(2017, 09, 30),
                IsSubmitted = false,
                Identifier = new PeriodIdentifier() { id = 3, NumPeriod = "#003", X3Identifier = "X3Code3" }
            });

            retour.Add(new VATPeriod()
            {
                StartDate = new DateTime(2017, 04, 01),
                EndDate = new DateTime(2017, 06, 30),
                IsSubmitted = false,
                Identifier = new PeriodIdentifier() { id = 2, NumPeriod = "#002", X3Identifier = "X3Code2" }
            });
            retour.Add(new VATPeriod()
            {
                StartDate = new DateTime(2017, 01, 01),
                EndDate = new DateTime(2017, 03, 31),
                IsSubmitted = true,
                Identifier = new PeriodIdentifier() { id = 1, NumPeriod = "#001", X3Identifier = "X3Code1" }
            });
            return retour;
            
        }

        /// <summary>
        /// Identifier is cast to PeriodIdentifier, so any other identifier type throws
        /// InvalidCastException.
        /// </summary>
        public CompanyVATReturnBoxes getVatForm(VATPeriod vatPeriod)
        {
            return getVatForm((PeriodIdentifier)vatPeriod.Identifier, vatPeriod.StartDate, vatPeriod.EndDate);
        }

        /// <summary>
        /// Writes version and status label onto the passed identifier whenever the entry is found,
        /// even when no boxes are returned. Boxes are filled only when the numeric status is 2 or
        /// higher; a missing entry or a lower status gives null.
        /// </summary>
        public CompanyVATReturnBoxes getVatForm(PeriodIdentifier period, DateTime dateBegin, DateTime dateEnd)
        {
            ServiceWeb.CleesParam.Clear();
            ServiceWeb.CleesParam.Add(new CAdxParamKeyValue() { key = "VATENTNUM", value = period.X3Identifier }); 
            var _line = ServiceWeb.ReadResult("MTDVFE");
            if (_line != null )
            {
                period.version = ((int)_line.VFE1_1.VERSION).ToString();
                period.status = ((string)_line.VFE0_1.STA_LBL).ToString();
                if ((int)_line.VFE0_1.STA >= 2)
                {                   
                    CompanyVATReturnBoxes retour = new CompanyVATReturnBoxes();
                    // Box1 to Box9 take VATAMT from VFE1_2 rows 0 to 8 in order, so the entry must
                    // have at least nine rows.
                    retour.Box1 = (decimal)_line.VFE1_2[0].VATAMT;
                    retour.Box2 =  (decimal)_line.VFE1_2[1].VATAMT;
                    retour.Box3 = (decimal)_line.VFE1_2[2].VATAMT;
                    retour.Box4 = (decimal)_line.VFE1_2[3].VATAMT;
                    retour.Box5 = (decimal)_line.VFE1_2[4].VATAMT;
                    retour.Box6 = (decimal)_line.VFE1_2[5].VATAMT;
                    retour.Box7 = (decimal)_line.VFE1_2[6].VATAMT;
                    retour.Box8 = (decimal)_line.VFE1_2[7].VATAMT;
                    retour.Box9 = (decimal)_line.VFE1_2[8].VATAMT;
                    return retour;
                }                
            }          
            return null;
        }

        /// <summary>
        /// Fixed figures with no remote call: 100 in Box1 and 200 in every other box.
        /// </summary>
        public CompanyVATReturnBoxes getVatFormNotWebService()
        {
            CompanyVATReturnBoxes returns = new CompanyVATReturnBoxes();
            returns.Box1 = 100;
            returns.Box2 = 200;
            returns.Box3 = 200;
            returns.Box4 = 200;
            returns.Box5 = 200;
            returns.Box6 = 200;
            returns.Box7 = 200;
            returns.Box8 = 200;
            returns.Box9 = 200;
            return returns;
        }


        /// <summary>
        /// Maps the submission status to the code sent to MTDSUBVFE: Duplicate gives 400, Pending
        /// 201 and Failed 200, and a status not listed keeps 500. Successful sets an empty code,
        /// which skips the call, so the method returns false.
        /// </summary>
        public bool MajSubmission(VATPeriod vatPeriod, SubmissionResponse submissionRespons)
        {
            string retourMj = "500";
                switch (submissionRespons.OnlineSubmissionStatus)
                {
                    case SubmissionResponse.Status.Successful :
                        retourMj = "";
                        break;
                    case SubmissionResponse.Status.Duplicate:
                        retourMj = "400";
                        break;
                    case SubmissionResponse.Status.Pending  :
                        retourMj = "201";
                        break;
                    case SubmissionResponse.Status.Failed:
                        retourMj = "200";
                        break;  
                }



                if (retourMj != "")
            {
            // The whole submission response is serialised to JSON and nested as a string in
            // messages, then the parameter object is serialised again for Exec.
            dynamic paramJson = new
            {
                success = false,
                VATENTNUM = ((PeriodIdentifier)vatPeriod.Identifier).X3Identifier,
                SVA = retourMj,
                messages = JsonConvert.SerializeObject(submissionRespons),
                attempt = 0
            };

            var resultJson = ServiceWeb.Exec("MTDSUBVFE", JsonConvert.SerializeObject(paramJson));

            // True only when the call came back with no messages.
            if (resultJson.messages.Count == 0 ) {
                    return true;
                }
            }
            return false;
        }

        public string GetBusinessId()
        {
            return code;
        }

        /// <summary>
        /// Joins the message texts of the wrapper's last call with " \n " between them; with none,
        /// it returns a fixed note that the entry status did not change.
        /// </summary>
        public string GetErrors()
        {
            if (ServiceWeb.lastMessages.Count > 0)
            {
                return string.Join(" \n ",ServiceWeb.lastMessages.ConvertAll((CAdxMessage x) =>  x.message.ToString()));
            }            
            return " Vat entry status remains unchanged";    
        }

    }
}
