// Stand-in for the accounting product's financials library (outside code that can't be had
// here): tax account periods (queried, fetched, updated with the online submission fields) and
// the VAT return built from the stored transactions of a period. Only the members the Cyralia
// adapter calls.
using System;
using System.Collections;
using System.Linq;
using System.Xml.Linq;
using Sage.Common.Data;
using Sage.Common.DataAccess;
using Sage.MMS.SAA.Client;
using Sage.ObjectStore;

namespace Sage.Accounting.TaxModule
{
    /// <summary>Outcome of sending a period's return online.</summary>
    public enum OnlineSubmissionStatusEnum
    {
        Accepted = 0,
        Rejected = 1,
    }

    public class TaxAccountPeriod
    {
        private readonly int _companyNumber;

        internal TaxAccountPeriod(int companyNumber, XElement data)
        {
            _companyNumber = companyNumber;
            if (data == null)
            {
                return;
            }
            PrimaryKey = new Field((long)data.Attribute("ID"));
            StartDate = (DateTime)data.Attribute("StartDate");
            EndDate = (DateTime)data.Attribute("EndDate");
            StatusID = (int)data.Attribute("StatusID");
            OnlineSubmission = (bool?)data.Attribute("OnlineSubmission") ?? false;
            OnlineSubmissionStatus = (OnlineSubmissionStatusEnum)((int?)data.Attribute("OnlineSubmissionStatus") ?? 1);
            ChargeRefNumber = (string)data.Attribute("ChargeRefNumber");
            FormBundleNumber = (string)data.Attribute("FormBundleNumber");
            PaymentIndicator = (string)data.Attribute("PaymentIndicator");
            ProcessingDateTime = (DateTime?)data.Attribute("ProcessingDateTime") ?? DateTime.MinValue;
        }

        public Field PrimaryKey { get; private set; }

        public DateTime StartDate { get; private set; }

        public DateTime EndDate { get; private set; }

        public int StatusID { get; private set; }

        public bool OnlineSubmission { get; set; }

        public OnlineSubmissionStatusEnum OnlineSubmissionStatus { get; set; }

        public string ChargeRefNumber { get; set; }

        public string FormBundleNumber { get; set; }

        public string PaymentIndicator { get; set; }

        public DateTime ProcessingDateTime { get; set; }

        internal int CompanyNumber
        {
            get { return _companyNumber; }
        }

        /// <summary>Stores the online submission fields of this period.</summary>
        public void Update()
        {
            XDocument data = ClientData.Load();
            XElement row = Application.CompanyData(data, _companyNumber).Elements("TaxAccountPeriod")
                .Single(p => (long)p.Attribute("ID") == PrimaryKey.GetInt64());
            row.SetAttributeValue("OnlineSubmission", OnlineSubmission);
            row.SetAttributeValue("OnlineSubmissionStatus", (int)OnlineSubmissionStatus);
            row.SetAttributeValue("ChargeRefNumber", ChargeRefNumber);
            row.SetAttributeValue("FormBundleNumber", FormBundleNumber);
            row.SetAttributeValue("PaymentIndicator", PaymentIndicator);
            row.SetAttributeValue("ProcessingDateTime", ProcessingDateTime);
            ClientData.Save(data);
        }
    }

    /// <summary>The active company's periods that pass the query, read when enumerated.</summary>
    public class TaxAccountPeriods : IEnumerable
    {
        public Query Query { get; } = new Query();

        public IEnumerator GetEnumerator()
        {
            XElement company = Application.ActiveCompanyData(ClientData.Load());
            int number = (int)company.Attribute("Number");
            return Query.Run(company.Elements("TaxAccountPeriod").Select(p => new TaxAccountPeriod(number, p))).GetEnumerator();
        }
    }

    public class TaxAccountPeriodFactory
    {
        public static TaxAccountPeriodFactory Factory { get; } = new TaxAccountPeriodFactory();

        /// <summary>The active company's period with this key, or null.</summary>
        public TaxAccountPeriod Fetch(DbKey key)
        {
            XElement company = Application.ActiveCompanyData(ClientData.Load());
            XElement row = company.Elements("TaxAccountPeriod").SingleOrDefault(p => (long)p.Attribute("ID") == key);
            return row == null ? null : new TaxAccountPeriod((int)company.Attribute("Number"), row);
        }

        public TaxAccountPeriod IFactoryCreatableCreateNew(IParent parent)
        {
            return new TaxAccountPeriod(0, null);
        }
    }

    public class TaxAccountPeriodsFactory
    {
        public static TaxAccountPeriodsFactory Factory { get; } = new TaxAccountPeriodsFactory();

        public TaxAccountPeriods CreateNew()
        {
            return new TaxAccountPeriods();
        }
    }

    public class VATBox
    {
        public decimal BoxTotal { get; internal set; }
    }

    /// <summary>The UK VAT return: boxes 1 to 9.</summary>
    public class VATReturn
    {
        public VATBox Box1 { get; } = new VATBox();
        public VATBox Box2 { get; } = new VATBox();
        public VATBox Box3 { get; } = new VATBox();
        public VATBox Box4 { get; } = new VATBox();
        public VATBox Box5 { get; } = new VATBox();
        public VATBox Box6 { get; } = new VATBox();
        public VATBox Box7 { get; } = new VATBox();
        public VATBox Box8 { get; } = new VATBox();
        public VATBox Box9 { get; } = new VATBox();

        /// <summary>
        /// Fills the boxes from the company's transactions dated within the period. Type is Sale,
        /// Purchase, EUSale (goods to EU customers) or EUPurchase (acquisitions from EU suppliers).
        /// </summary>
        public void BuildVATReturn(TaxAccountPeriod period)
        {
            var transactions = Application.CompanyData(ClientData.Load(), period.CompanyNumber).Elements("Transaction")
                .Where(t => (DateTime)t.Attribute("Date") >= period.StartDate && (DateTime)t.Attribute("Date") <= period.EndDate)
                .Select(t => new { Type = (string)t.Attribute("Type"), Net = (decimal)t.Attribute("Net"), Tax = (decimal)t.Attribute("Tax") })
                .ToList();
            Func<string, decimal> tax = type => transactions.Where(t => t.Type == type).Sum(t => t.Tax);
            Func<string, decimal> net = type => transactions.Where(t => t.Type == type).Sum(t => t.Net);

            Box1.BoxTotal = tax("Sale");
            Box2.BoxTotal = tax("EUPurchase");
            Box3.BoxTotal = Box1.BoxTotal + Box2.BoxTotal;
            Box4.BoxTotal = tax("Purchase") + tax("EUPurchase");
            Box5.BoxTotal = Box3.BoxTotal - Box4.BoxTotal;
            Box6.BoxTotal = net("Sale") + net("EUSale");
            Box7.BoxTotal = net("Purchase") + net("EUPurchase");
            Box8.BoxTotal = net("EUSale");
            Box9.BoxTotal = net("EUPurchase");
        }
    }

    public class VATReturnFactory
    {
        public static VATReturnFactory Factory { get; } = new VATReturnFactory();

        public VATReturn CreateNew()
        {
            return new VATReturn();
        }

        public VATReturn IFactoryCreatableCreateNew(IParent parent)
        {
            return new VATReturn();
        }
    }
}
