' Declares a record-only view of the IMTASPTOP fields (one code, four Currency-marshalled totals
' and sUnused) without any table operations; Clone is typed to return this interface.
Imports System.Runtime.InteropServices
Public Interface IMTASPTOPRecord

    Property sSlsPCode() As String

    Property cYTDSales() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cYTDMargin() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cLifetimeSales() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cLifetimeMargin() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property sUnused() As String

    Function Clone() As IMTASPTOPRecord

End Interface
