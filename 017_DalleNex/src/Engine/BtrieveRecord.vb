Option Strict Off
Option Explicit On

Imports System.Reflection
Imports System.Text

''' <summary>
''' Base of the table records. A record's fields are the public read-write properties its class
''' declares, in declaration order, and the record travels to and from the file as fixed-length
''' bytes: a String in 255 bytes (Latin-1, padded with spaces, trailing spaces dropped on
''' reading), Byte 1, Short 2, Boolean 2, Integer 4, Single 4, Long 8, Double 8, and a Currency
''' Decimal in 8 bytes scaled by 10000. An array field holds all its elements in turn, as many as
''' the array the record class creates.
''' </summary>
Public MustInherit Class BtrieveRecord

    Friend Const StringSize As Integer = 255
    Private Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)
    Private Shared ReadOnly Layouts As New Dictionary(Of Type, RecordField())

    ''' <summary>One field of the layout: its property, where it starts and how big it is.</summary>
    Friend Class RecordField
        Public Prop As PropertyInfo
        Public ElementType As Type
        Public Offset As Integer
        Public Size As Integer
        Public Count As Integer
    End Class

    Friend ReadOnly Property Fields() As RecordField()
        Get
            SyncLock Layouts
                Dim result As RecordField() = Nothing
                If Not Layouts.TryGetValue(Me.GetType(), result) Then
                    Dim list As New List(Of RecordField)
                    Dim offset As Integer = 0
                    For Each p As PropertyInfo In Me.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly).OrderBy(Function(x) x.MetadataToken)
                        If Not p.CanWrite OrElse p.GetIndexParameters().Length > 0 Then Continue For
                        Dim f As New RecordField With {.Prop = p, .ElementType = p.PropertyType, .Offset = offset, .Count = 1}
                        If p.PropertyType.IsArray Then
                            f.ElementType = p.PropertyType.GetElementType()
                            f.Count = CType(p.GetValue(Me, Nothing), Array).Length
                        End If
                        f.Size = SizeOf(f.ElementType)
                        offset += f.Size * f.Count
                        list.Add(f)
                    Next
                    result = list.ToArray()
                    Layouts(Me.GetType()) = result
                End If
                Return result
            End SyncLock
        End Get
    End Property

    Friend Function Field(ByVal name As String) As RecordField
        For Each f As RecordField In Fields
            If String.Equals(f.Prop.Name, name, StringComparison.OrdinalIgnoreCase) Then Return f
        Next
        Throw New ArgumentException("No field " & name & " in " & Me.GetType().Name)
    End Function

    ''' <summary>The length of the record in bytes.</summary>
    Public ReadOnly Property RecordLength() As Integer
        Get
            Dim last As RecordField = Fields.LastOrDefault()
            Return If(last Is Nothing, 0, last.Offset + last.Size * last.Count)
        End Get
    End Property

    Private Shared Function SizeOf(ByVal t As Type) As Integer
        Select Case Type.GetTypeCode(t)
            Case TypeCode.String : Return StringSize
            Case TypeCode.Byte : Return 1
            Case TypeCode.Int16, TypeCode.Boolean : Return 2
            Case TypeCode.Int32, TypeCode.Single : Return 4
            Case TypeCode.Int64, TypeCode.Double, TypeCode.Decimal : Return 8
        End Select
        Throw New NotSupportedException("Field type " & t.Name)
    End Function

    ''' <summary>The key segment type the store compares a field by: 0 string, 1 integer, 2 float.</summary>
    Friend Shared Function KeyType(ByVal f As RecordField) As Byte
        Select Case Type.GetTypeCode(f.ElementType)
            Case TypeCode.String : Return 0
            Case TypeCode.Single, TypeCode.Double : Return 2
        End Select
        Return 1
    End Function

    Friend Shared Sub Encode(ByVal t As Type, ByVal value As Object, ByVal b As Byte(), ByVal offset As Integer)
        Dim bytes As Byte()
        Select Case Type.GetTypeCode(t)
            Case TypeCode.String
                bytes = Latin1.GetBytes(CStr(If(value, "")).PadRight(StringSize).Substring(0, StringSize))
            Case TypeCode.Byte : bytes = New Byte() {CByte(value)}
            Case TypeCode.Int16 : bytes = BitConverter.GetBytes(CShort(value))
            Case TypeCode.Boolean : bytes = BitConverter.GetBytes(CShort(If(CBool(value), -1, 0)))
            Case TypeCode.Int32 : bytes = BitConverter.GetBytes(CInt(value))
            Case TypeCode.Single : bytes = BitConverter.GetBytes(CSng(value))
            Case TypeCode.Int64 : bytes = BitConverter.GetBytes(CLng(value))
            Case TypeCode.Double : bytes = BitConverter.GetBytes(CDbl(value))
            Case Else : bytes = BitConverter.GetBytes(Decimal.ToOACurrency(CDec(value)))
        End Select
        Array.Copy(bytes, 0, b, offset, bytes.Length)
    End Sub

    Private Shared Function Decode(ByVal t As Type, ByVal b As Byte(), ByVal offset As Integer) As Object
        Select Case Type.GetTypeCode(t)
            Case TypeCode.String : Return Latin1.GetString(b, offset, StringSize).TrimEnd(" "c, ChrW(0))
            Case TypeCode.Byte : Return b(offset)
            Case TypeCode.Int16 : Return BitConverter.ToInt16(b, offset)
            Case TypeCode.Boolean : Return BitConverter.ToInt16(b, offset) <> 0
            Case TypeCode.Int32 : Return BitConverter.ToInt32(b, offset)
            Case TypeCode.Single : Return BitConverter.ToSingle(b, offset)
            Case TypeCode.Int64 : Return BitConverter.ToInt64(b, offset)
            Case TypeCode.Double : Return BitConverter.ToDouble(b, offset)
        End Select
        Return Decimal.FromOACurrency(BitConverter.ToInt64(b, offset))
    End Function

    ''' <summary>The record as the bytes the file holds.</summary>
    Friend Function ToBytes() As Byte()
        Dim b(RecordLength - 1) As Byte
        For Each f As RecordField In Fields
            Dim value As Object = f.Prop.GetValue(Me, Nothing)
            If f.Count = 1 AndAlso Not f.Prop.PropertyType.IsArray Then
                Encode(f.ElementType, value, b, f.Offset)
            ElseIf value IsNot Nothing Then
                Dim i As Integer = 0
                For Each element As Object In CType(value, Array)
                    If i < f.Count Then Encode(f.ElementType, element, b, f.Offset + i * f.Size)
                    i += 1
                Next
            End If
        Next
        Return b
    End Function

    ''' <summary>Fills the fields from the bytes of a stored record.</summary>
    Friend Sub FromBytes(ByVal b As Byte())
        For Each f As RecordField In Fields
            If Not f.Prop.PropertyType.IsArray Then
                f.Prop.SetValue(Me, Decode(f.ElementType, b, f.Offset), Nothing)
            Else
                Dim a As Array = CType(f.Prop.GetValue(Me, Nothing), Array)
                If a Is Nothing OrElse a.Length <> f.Count Then Continue For
                For i As Integer = 0 To f.Count - 1
                    a.SetValue(Decode(f.ElementType, b, f.Offset + i * f.Size), IndicesOf(a, i))
                Next
            End If
        Next
    End Sub

    Private Shared Function IndicesOf(ByVal a As Array, ByVal flat As Integer) As Integer()
        Dim idx(a.Rank - 1) As Integer
        For d As Integer = a.Rank - 1 To 0 Step -1
            idx(d) = a.GetLowerBound(d) + flat Mod a.GetLength(d)
            flat \= a.GetLength(d)
        Next
        Return idx
    End Function

    ''' <summary>Copies every field of source into this record.</summary>
    Public Sub CopyFrom(ByVal source As BtrieveRecord)
        FromBytes(source.ToBytes())
    End Sub

    ''' <summary>A new record of the same class holding the same values.</summary>
    Public Function Clone() As BtrieveRecord
        Dim copy As BtrieveRecord = CType(Activator.CreateInstance(Me.GetType()), BtrieveRecord)
        copy.CopyFrom(Me)
        Return copy
    End Function

    ''' <summary>CRC-32 of the record bytes.</summary>
    Public Function CRC() As Integer
        Dim c As UInteger = &HFFFFFFFFUI
        For Each x As Byte In ToBytes()
            c = c Xor x
            For k As Integer = 1 To 8
                c = If((c And 1UI) <> 0, (c >> 1) Xor &HEDB88320UI, c >> 1)
            Next
        Next
        Return BitConverter.ToInt32(BitConverter.GetBytes(c Xor &HFFFFFFFFUI), 0)
    End Function

    ''' <summary>The key value of the named fields, taken from this record.</summary>
    Friend Function KeyOf(ByVal names As String()) As Byte()
        Dim values As New List(Of Object)
        For Each n As String In names
            values.Add(Field(n).Prop.GetValue(Me, Nothing))
        Next
        Return KeyFrom(names, values.ToArray())
    End Function

    ''' <summary>The key value of the named fields, built from the values given, in field order.</summary>
    Friend Function KeyFrom(ByVal names As String(), ByVal values As Object()) As Byte()
        Dim size As Integer = 0
        For Each n As String In names
            size += Field(n).Size
        Next
        Dim b(size - 1) As Byte
        Dim offset As Integer = 0
        For i As Integer = 0 To names.Length - 1
            Dim f As RecordField = Field(names(i))
            Encode(f.ElementType, If(i < values.Length, values(i), Nothing), b, offset)
            offset += f.Size
        Next
        Return b
    End Function

End Class
