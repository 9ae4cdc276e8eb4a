/*
 * Exposes a tax account period's dates and online submission details by reading and writing its
 * native object through reflection. The static constructor builds one shared proxy from fixed
 * settings and initialises it, then looks up each property on the proxy's resolved item type, so
 * every instance shares those PropertyInfo fields. The dates are read without guards, while the
 * submission members check for a missing property and then return a default or do nothing.
 */
using System;
using System.Reflection;
using System.Data;

namespace LanreMex.Cyralia
{
	public class TaxAccountPeriod  : EntityObject
	{
		private static BaseTypeProxy _proxy = null;

		/// <summary>
		/// Initialise must run before the lookups because it resolves _ItemType; if that type is
		/// not found, GetProperty throws and the type fails to initialise.
		/// </summary>
		static TaxAccountPeriod()
		{
			EntitySettings settings = new EntitySettings ("TaxAccountPeriod", "Sage.Accounting.Financials", "Sage.Accounting.TaxModule.TaxAccountPeriod", "Sage.Accounting.TaxModule.TaxAccountPeriods", "Sage.Accounting.TaxModule.TaxAccountPeriodFactory", "Sage.Accounting.TaxModule.TaxAccountPeriodsFactory", string.Empty, null, null) ;
			
			_proxy = new TaxAccountPeriodProxy ();
			_proxy.Initialise (settings); 

			Type myType=_proxy._ItemType;
			_StartDateProperty=myType.GetProperty("StartDate");
			_EndDateProperty=myType.GetProperty("EndDate");
			_OnlineSubmissionProperty=myType.GetProperty("OnlineSubmission");
			_OnlineSubmissionStatusProperty=myType.GetProperty("OnlineSubmissionStatus");
			_ChargeRefNumberProperty=myType.GetProperty("ChargeRefNumber");
			_FormBundleNumberProperty=myType.GetProperty("FormBundleNumber");
			_PaymentIndicatorProperty=myType.GetProperty("PaymentIndicator");
			_ProcessingDateTimeProperty=myType.GetProperty("ProcessingDateTime");
		}

		public static BaseTypeProxy FetchProxy ()
		{
			return _proxy;
		}


		protected static PropertyInfo _StartDateProperty;
		protected static PropertyInfo _EndDateProperty;
		protected static PropertyInfo _OnlineSubmissionProperty;
		protected static PropertyInfo _OnlineSubmissionStatusProperty;
		protected static PropertyInfo _ChargeRefNumberProperty;
		protected static PropertyInfo _FormBundleNumberProperty;
		protected static PropertyInfo _PaymentIndicatorProperty;
		protected static PropertyInfo _ProcessingDateTimeProperty;
		public TaxAccountPeriod (object nativeObject, Type nativeType, BaseTypeProxy proxy) : base(nativeObject, nativeType, proxy)
		{
		}

		public DateTime StartDate
		{
			get
			{
				// There is no null check here: StartDate and EndDate must exist on the native type
				// and hold DateTime values.
				return (DateTime)_StartDateProperty.GetValue(NativeObject, null);
			}
		}

		public DateTime EndDate
		{
			get
			{
				return (DateTime)_EndDateProperty.GetValue(NativeObject, null);
			}
		}

		public bool OnlineSubmission
		{
			get
			{
				bool value = false;
				if(_OnlineSubmissionProperty != null)
				{
					value = (bool)_OnlineSubmissionProperty.GetValue(NativeObject, null);
				}

				return value;
			}

			set
			{
				if(_OnlineSubmissionProperty != null)
				{
					_OnlineSubmissionProperty.SetValue(NativeObject, value);
				}
			}
		}

		public int OnlineSubmissionStatus
		{
			get
			{
				// The default is 1 when the native property is missing. The boxed value is unboxed
				// as int, which requires an enum whose underlying type is int.
				int value = 1;

				if(_OnlineSubmissionStatusProperty != null)
				{
					value = (int)_OnlineSubmissionStatusProperty.GetValue(NativeObject, null);
				}

				return value;
			}

			set
			{
				if(_OnlineSubmissionStatusProperty != null)
				{
					// The int is first converted to the property's enum type, because SetValue
					// would not accept a plain int for an enum-typed property. For example, 2
					// becomes that enum's value 2.
					object v = Enum.ToObject(_OnlineSubmissionStatusProperty.PropertyType, value) ;

					_OnlineSubmissionStatusProperty.SetValue(NativeObject, v);
				}
			}
		}

		/// <summary>
		/// This and the setters below are write-only and are silently ignored when the native type
		/// lacks the property.
		/// </summary>
		public string ChargeRefNumber
		{
			set
			{
				if(_ChargeRefNumberProperty != null)
				{
					_ChargeRefNumberProperty.SetValue(NativeObject, value);
				}
			}
		}

		public string FormBundleNumber
		{
			set
			{
				if(_FormBundleNumberProperty != null)
				{
					_FormBundleNumberProperty.SetValue(NativeObject, value);
				}
			}
		}

		public string PaymentIndicator
		{
			set
			{
				if(_PaymentIndicatorProperty != null)
				{
					_PaymentIndicatorProperty.SetValue(NativeObject, value);
				}
			}
		}

		public DateTime ProcessingDateTime
		{
			set
			{
				if(_ProcessingDateTimeProperty != null)
				{
					_ProcessingDateTimeProperty.SetValue(NativeObject, value);
				}
			}
		}
		
	}
}
