Option Strict Off
Option Explicit On

''' <summary>
''' Engine base of the tables whose engines take a search by key number: SearchByKeyN sets key N
''' from the values given, or from the current record when none are given; PopulateKeyN sets it
''' from the current record.
''' </summary>
Public MustInherit Class NumberedKeysTable(Of R As {BtrieveRecord, New})
    Inherits BtrieveTable(Of R)

    ''' <summary>
    ''' Each key string lists its field names separated by commas, in segment order, and its
    ''' position in keys is the key number that the SearchByKeyN and PopulateKeyN methods use.
    ''' </summary>
    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    ''' <summary>
    ''' The values go to SetKey as its ParamArray. With no values the key is taken from the current
    ''' record. Missing trailing values are encoded as empty strings or zeros, and values beyond the
    ''' key's fields are ignored.
    ''' </summary>
    Public Sub SearchByKey0(ByVal ParamArray values As Object())
        SetKey(0, values)
    End Sub

    Public Sub SearchByKey1(ByVal ParamArray values As Object())
        SetKey(1, values)
    End Sub

    Public Sub SearchByKey2(ByVal ParamArray values As Object())
        SetKey(2, values)
    End Sub

    Public Sub SearchByKey3(ByVal ParamArray values As Object())
        SetKey(3, values)
    End Sub

    Public Sub SearchByKey4(ByVal ParamArray values As Object())
        SetKey(4, values)
    End Sub

    Public Sub SearchByKey5(ByVal ParamArray values As Object())
        SetKey(5, values)
    End Sub

    Public Sub SearchByKey6(ByVal ParamArray values As Object())
        SetKey(6, values)
    End Sub

    Public Sub SearchByKey7(ByVal ParamArray values As Object())
        SetKey(7, values)
    End Sub

    Public Sub SearchByKey8(ByVal ParamArray values As Object())
        SetKey(8, values)
    End Sub

    Public Sub SearchByKey9(ByVal ParamArray values As Object())
        SetKey(9, values)
    End Sub

    ''' <summary>
    ''' A key number at or past the count of keys given to the constructor leaves the search key as
    ''' Nothing, so the next find passes no key buffer.
    ''' </summary>
    Public Sub SearchByKey10(ByVal ParamArray values As Object())
        SetKey(10, values)
    End Sub

    ''' <summary>
    ''' Works like SearchByKey0 with no values: key 0 is encoded from the current record buffer, so
    ''' set those fields first.
    ''' </summary>
    Public Sub PopulateKey0()
        PopulateKey(0)
    End Sub

    Public Sub PopulateKey1()
        PopulateKey(1)
    End Sub

    Public Sub PopulateKey2()
        PopulateKey(2)
    End Sub

    Public Sub PopulateKey3()
        PopulateKey(3)
    End Sub

    Public Sub PopulateKey4()
        PopulateKey(4)
    End Sub

    Public Sub PopulateKey5()
        PopulateKey(5)
    End Sub

    Public Sub PopulateKey6()
        PopulateKey(6)
    End Sub

    Public Sub PopulateKey7()
        PopulateKey(7)
    End Sub

    Public Sub PopulateKey8()
        PopulateKey(8)
    End Sub

    Public Sub PopulateKey9()
        PopulateKey(9)
    End Sub

    Public Sub PopulateKey10()
        PopulateKey(10)
    End Sub

End Class
