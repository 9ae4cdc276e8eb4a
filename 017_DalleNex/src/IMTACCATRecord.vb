' Declares a cloneable record contract of parent, category and description strings, a cost indexed
' by year and period, year-to-date totals marshaled as Currency, and an Int32 count.
Imports System.Runtime.InteropServices

Public Interface IMTACCATRecord
  Property sParent As String
  Property sCat As String
  Property sDesc As String
  Property cCost(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cYTDSales As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cYTDCost As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property lCustomers As Int32
  Function Clone() As IMTACCATRecord
End Interface
