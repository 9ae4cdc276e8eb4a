Option Strict Off
Option Explicit On

''' <summary>
''' An interface defintion for the MTAVER record
''' </summary>
''' <remarks>
''' </remarks>
Public Interface IMTAVERRecord
  ''' <summary>
  ''' Gets or sets the sKey column
  ''' </summary>
  ''' <remarks></remarks>
  Property sKey() As String

  ''' <summary>
  ''' Gets or sets the sVer column
  ''' </summary>
  ''' <remarks></remarks>
  Property sVer() As String

  ''' <summary>
  ''' Gets or sets the iMajorVer column
  ''' </summary>
  ''' <remarks></remarks>
  Property iMajorVer() As Short

  ''' <summary>
  ''' Gets or sets the iMinorVer column
  ''' </summary>
  ''' <remarks></remarks>
  Property iMinorVer() As Short

  ''' <summary>
  ''' Gets or sets the sProd column
  ''' </summary>
  ''' <remarks></remarks>
  Property sProd() As String

  ''' <summary>
  ''' Gets or sets the sGUID column
  ''' </summary>
  ''' <remarks></remarks>
  Property sGUID() As String

  ''' <summary>
  ''' Gets or sets the sHasStockLicence column
  ''' </summary>
  ''' <remarks></remarks>
  Property sHasStockLicence() As String

  ''' <summary>
  ''' Gets or sets the sHasCISLicence column
  ''' </summary>
  ''' <remarks></remarks>
  Property sHasCISLicence() As String

  ''' <summary>
  ''' Gets or sets the sDataConvertedFromFirst column
  ''' </summary>
  ''' <remarks></remarks>
  Property sDataConvertedFromFirst() As String

  ''' <summary>
  ''' Gets or sets the dtLastBackUpDateTime column
  ''' </summary>
  ''' <remarks></remarks>
  Property dtLastBackUpDateTime() As Double

  ''' <summary>
  ''' Gets or sets the dtCompanyCreatedDateTime column
  ''' </summary>
  ''' <remarks></remarks>
  Property dtCompanyCreatedDateTime() As Double

  ''' <summary>
  ''' Gets or sets the lMaxUserCount column
  ''' </summary>
  ''' <remarks></remarks>
  Property lMaxUserCount() As Integer

  ''' <summary>
  ''' Gets or sets the iMigratedToMajorVer column
  ''' </summary>
  ''' <remarks></remarks>
  Property iMigratedToMajorVer() As Short

  ''' <summary>
  ''' Gets or sets the iMigratedToMinorVer column
  ''' </summary>
  ''' <remarks></remarks>
  Property iMigratedToMinorVer() As Short

  ''' <summary>
  ''' Gets or sets the dtMigrationDate column
  ''' </summary>
  ''' <remarks></remarks>
  Property dtMigrationDate() As Double

  ''' <summary>
  ''' Gets or sets the sMigratedToProd column
  ''' </summary>
  ''' <remarks></remarks>
  Property sMigratedToProd() As String

  ''' <summary>
  ''' Gets or sets the lSphinxBuildVer column
  ''' </summary>
  ''' <remarks></remarks>
  Property lSphinxBuildVer() As Integer

  ''' <summary>
  ''' Gets or sets the lSphinxScanDate column
  ''' </summary>
  ''' <remarks></remarks>
  Property lSphinxScanDate() As Integer

  ''' <summary>
  ''' Gets or sets the iSphinxCounter column
  ''' </summary>
  ''' <remarks></remarks>
  Property iSphinxCounter() As Short

  ''' <summary>
  ''' Gets or sets the iSphinxScanVer column
  ''' </summary>
  ''' <remarks></remarks>
  Property iSphinxScanVer() As Short

  ''' <summary>
  ''' Gets or sets the iSphinxAttemptDate column
  ''' </summary>
  ''' <remarks></remarks>
  Property iSphinxAttemptDate() As Integer

  ''' <summary>
  ''' Gets or sets the iSphinxAttemptNum column
  ''' </summary>
  ''' <remarks></remarks>
  Property iSphinxAttemptNum() As Short

  ''' <summary>
  ''' Gets or sets the iSphinxAttemptScanVer column
  ''' </summary>
  ''' <remarks></remarks>
  Property iSphinxAttemptScanVer() As Short

  ''' <summary>
  ''' Gets or sets the sUnused column
  ''' </summary>
  ''' <remarks></remarks>
  Property sUnused() As String

  ''' <summary>
  ''' Returns a copy of this MTAVER record
  ''' </summary>
  ''' <returns>A copy of this record</returns>
  ''' <remarks></remarks>
  Function Clone() As IMTAVERRecord

End Interface
