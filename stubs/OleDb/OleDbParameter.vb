'Stand-in for the Jet OLE DB provider (stubs/): hands the work to SQLite;
'these are the parameters its commands bind by position to ? marks.
'-------------------------------------------------------------------------
Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Members here take the values 0 upward, unlike the public OleDbType, whose members carry
    ''' fixed OLE DB type codes.
    ''' </summary>
    Public Enum OleDbType
        VarWChar
        WChar
        [Integer]
        SmallInt
        BigInt
        [Double]
        [Single]
        Currency
        [Boolean]
        [Date]
    End Enum

    Public Class OleDbParameter

        Public Property ParameterName As String = ""
        Public Property Value As Object
        Public Property SourceColumn As String = ""
        Public Property OleDbType As OleDbType = OleDbType.VarWChar

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal value As Object)
            Me.ParameterName = name
            Me.Value = value
        End Sub

        ''' <summary>
        ''' This stub ignores the size argument; the public constructor stores it in Size.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal dataType As OleDbType, ByVal size As Integer, ByVal sourceColumn As String)
            Me.ParameterName = name
            Me.OleDbType = dataType
            Me.SourceColumn = sourceColumn
        End Sub

    End Class

    Public Class OleDbParameterCollection
        Implements IEnumerable

        Private ReadOnly lstParameters As New Collections.Generic.List(Of OleDbParameter)

        Public Function Add(ByVal value As OleDbParameter) As OleDbParameter
            lstParameters.Add(value)
            Return value
        End Function

        Public Function Add(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, value))
        End Function

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, value))
        End Function

        Public Sub Clear()
            lstParameters.Clear()
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return lstParameters.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As OleDbParameter
            Get
                Return lstParameters(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return lstParameters.GetEnumerator()
        End Function

    End Class

End Namespace
