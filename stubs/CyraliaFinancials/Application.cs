// Stand-in for the accounting product's financials library (outside code that can't be had
// here): the application session (sign-in, companies, active company, version). Its data comes
// from the file the client stand-in names (see Sage.MMS.SAA.Client). Only the members the
// Cyralia adapter calls.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using Sage.Accounting.Exceptions;
using Sage.MMS.SAA.Client;

namespace Sage.Accounting.Exceptions
{
    public class SageAccountingException : Exception
    {
        public SageAccountingException(string message)
            : base(message)
        {
        }
    }
}

namespace Sage.Accounting
{
    /// <summary>The signed-in session of this process.</summary>
    public class Application
    {
        private static string _userName;
        private static Company _activeCompany;

        /// <summary>Signs in with a user of the data file.</summary>
        public void Connect(string userName, string password)
        {
            bool known = ClientData.Load().Root.Elements("User")
                .Any(u => (string)u.Attribute("Name") == userName && (string)u.Attribute("Password") == password);
            if (!known)
            {
                throw new SageAccountingException("The user name or password is not valid.");
            }
            _userName = userName;
        }

        public void Disconnect()
        {
            _userName = null;
            _activeCompany = null;
        }

        public IEnumerable<Company> Companies
        {
            get
            {
                if (_userName == null)
                {
                    throw new SageAccountingException("Not connected.");
                }
                return ClientData.Load().Root.Elements("Company").Select(c => new Company(c)).ToList();
            }
        }

        public Company ActiveCompany
        {
            set { _activeCompany = value; }
        }

        public string VersionString
        {
            get { return (string)ClientData.Load().Root.Attribute("Version"); }
        }

        public static Version Version
        {
            get { return new Version(new Application().VersionString); }
        }

        /// <summary>The data of the active company; the tax and company detail records belong to it.</summary>
        internal static XElement ActiveCompanyData(XDocument data)
        {
            if (_activeCompany == null)
            {
                throw new SageAccountingException("No company is open.");
            }
            return CompanyData(data, _activeCompany.Number);
        }

        internal static XElement CompanyData(XDocument data, int number)
        {
            return data.Root.Elements("Company").Single(c => (int)c.Attribute("Number") == number);
        }
    }

    public class Company
    {
        internal Company(XElement data)
        {
            Number = (int)data.Attribute("Number");
            Name = (string)data.Attribute("Name");
        }

        public int Number { get; private set; }

        public string Name { get; private set; }
    }
}

namespace Sage.Accounting.SystemManager
{
    /// <summary>The company's own details (Company Information settings).</summary>
    public class CompanyDetail
    {
        internal CompanyDetail(XElement data)
        {
            Name = (string)data?.Attribute("Name");
            TaxRegistrationCode = (string)data?.Attribute("TaxRegistrationCode");
        }

        public string Name { get; private set; }

        public string TaxRegistrationCode { get; private set; }
    }

    public class CompanyDetailFactory
    {
        public static CompanyDetailFactory Factory { get; } = new CompanyDetailFactory();

        /// <summary>The single company detail row of the active company.</summary>
        public CompanyDetail Fetch()
        {
            return new CompanyDetail(Application.ActiveCompanyData(ClientData.Load()).Element("CompanyDetail"));
        }

        public CompanyDetail IFactoryCreatableCreateNew(Sage.Common.DataAccess.IParent parent)
        {
            return new CompanyDetail(null);
        }
    }
}
