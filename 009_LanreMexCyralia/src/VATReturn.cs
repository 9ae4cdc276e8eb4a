/*
 * Wraps a native VAT return so a caller can build it from a tax account period and read the totals
 * of boxes 1 to 9. The static constructor creates and initialises one shared proxy, then caches
 * the build and reset methods and the box properties taken from the NativeTypes members. Each box
 * getter takes two reflection steps: it reads the box object from the return, then that box's
 * BoxTotal as a decimal.
 */
using System;
using System.Reflection;
using System.Data;

namespace LanreMex.Cyralia
{
	public class VATReturn  : EntityObject
	{

		/// <summary>
		/// _proxy is declared further down, but its null initializer runs before this body, so the
		/// assignment made here is the one that stays.
		/// </summary>
		static VATReturn()
		{
			EntitySettings settings = new EntitySettings ("VATReturn", "Sage.Accounting.Financials", "Sage.Accounting.TaxModule.VATReturn", "Sage.Accounting.TaxModule.VATReturns", "Sage.Accounting.TaxModule.VATReturnFactory", "Sage.Accounting.TaxModule.VATReturnsFactory", string.Empty, null, null) ;
			
			_proxy = new VATReturnProxy ();
			_proxy.Initialise (settings); 

			// The build method is matched on a single parameter of the tax account period's native
			// type; the reset method is matched by name alone.
			_BuildVATReturnMethod=NativeTypes.VATReturnType.GetMethod("BuildVATReturn" , new Type[] {NativeTypes.TaxAccountPeriodType}   );
			_ResetBoxAdjustmentsMethod=NativeTypes.VATReturnType.GetMethod("ResetBoxAdjustments" );
			_Box1Property=NativeTypes.VATReturnUKType.GetProperty("Box1");
			_Box2Property=NativeTypes.VATReturnUKType.GetProperty("Box2");
			_Box3Property=NativeTypes.VATReturnUKType.GetProperty("Box3");
			_Box4Property=NativeTypes.VATReturnUKType.GetProperty("Box4");
			_Box5Property=NativeTypes.VATReturnUKType.GetProperty("Box5");
			_Box6Property=NativeTypes.VATReturnUKType.GetProperty("Box6");
			_Box7Property=NativeTypes.VATReturnUKType.GetProperty("Box7");
			_Box8Property=NativeTypes.VATReturnUKType.GetProperty("Box8");
			_Box9Property=NativeTypes.VATReturnUKType.GetProperty("Box9");
			_BoxTotalProperty=NativeTypes.VATBoxType.GetProperty("BoxTotal");
		}

		public static BaseTypeProxy FetchProxy ()
		{
			return _proxy;
		}


		protected static MethodInfo _BuildVATReturnMethod;
		protected static MethodInfo _ResetBoxAdjustmentsMethod;
		protected static PropertyInfo _BoxTotalProperty;
		protected static PropertyInfo _Box1Property;
		protected static PropertyInfo _Box2Property;
		protected static PropertyInfo _Box3Property;
		protected static PropertyInfo _Box4Property;
		protected static PropertyInfo _Box5Property;
		protected static PropertyInfo _Box6Property;
		protected static PropertyInfo _Box7Property;
		protected static PropertyInfo _Box8Property;
		protected static PropertyInfo _Box9Property;

		private static BaseTypeProxy _proxy = null;
		public VATReturn (object nativeObject, Type nativeType, BaseTypeProxy proxy) : base(nativeObject, nativeType, proxy)
		{
		}

		/// <summary>
		/// Box adjustments are reset first, when the native type offers that method, and then the
		/// return is built from the period's native object. A null period throws after the reset
		/// but before the build.
		/// </summary>
		public void BuildVATReturn(TaxAccountPeriod period)
		{
			if(_ResetBoxAdjustmentsMethod != null)
			{
				_ResetBoxAdjustmentsMethod.Invoke(NativeObject, null);
			}

			_BuildVATReturnMethod.Invoke(NativeObject, new object[] {period.NativeObject});
		}

		public decimal Box1
		{
			get
			{
				// The box properties belong to the UK return type, so NativeObject must be that
				// type or derive from it. BoxTotal is read from the box type and cast to decimal.
				object box1 = _Box1Property.GetValue(NativeObject, null);

				return (decimal)_BoxTotalProperty.GetValue(box1, null);
			}
		}

		public decimal Box2
		{
			get
			{
				// Each remaining box uses the same two steps as Box1.
				object box = _Box2Property.GetValue(NativeObject, null);

				return (decimal)_BoxTotalProperty.GetValue(box, null);
			}
		}

		public decimal Box3
		{
			get
			{
				object box = _Box3Property.GetValue(NativeObject, null);

				return (decimal)_BoxTotalProperty.GetValue(box, null);
			}
		}

		public decimal Box4
		{
			get
			{
				object box = _Box4Property.GetValue(NativeObject, null);

				return (decimal)_BoxTotalProperty.GetValue(box, null);
			}
		}

		public decimal Box5
		{
			get
			{
				object box = _Box5Property.GetValue(NativeObject, null);

				return (decimal)_BoxTotalProperty.GetValue(box, null);
			}
		}

		public decimal Box6
		{
			get
			{
				object box = _Box6Property.GetValue(NativeObject, null);

				return (decimal)_BoxTotalProperty.GetValue(box, null);
			}
		}

		public decimal Box7
		{
			get
			{
				object box = _Box7Property.GetValue(NativeObject, null);

				return (decimal)_BoxTotalProperty.GetValue(box, null);
			}
		}

		public decimal Box8
		{
			get
			{
				object box = _Box8Property.GetValue(NativeObject, null);

				return (decimal)_BoxTotalProperty.GetValue(box, null);
			}
		}

		public decimal Box9
		{
			get
			{
				object box = _Box9Property.GetValue(NativeObject, null);

				return (decimal)_BoxTotalProperty.GetValue(box, null);
			}
		}
	}
}
