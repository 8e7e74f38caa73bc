' Two nested classes in clsDictionaries hold plain data and have no behaviour of their own. Each
' property reads and writes only its own private backing field, with no validation and no link to
' any other member. Until a value is set, the string properties return Nothing and the integer
' properties return 0. TGPRsc and TGPTables share ResourceID, GPType, DType and DLen. TGPRsc adds
' three single-string names, while TGPTables adds a string array plus a key field and a field to
' retrieve.
Partial Public Class clsDictionaries
    ''' <summary>
    ''' Its seven values are independent of one another: setting one never changes or checks
    ''' another, so keeping them consistent is left to the caller.
    ''' </summary>
    Public Class TGPRsc

        Private _ResourceID As Integer
        Private _SQLName As String
        Private _DispName As String
        Private _GPType As String
        Private _DType As String
        Private _DLen As Integer
        Private _TGPRName As String

        Public Property ResourceID() As Integer
            Get
                Return _ResourceID
            End Get
            Set(value As Integer)
                _ResourceID = value
            End Set
        End Property

        Public Property SQLName() As String
            Get
                Return _SQLName
            End Get
            Set(value As String)
                _SQLName = value
            End Set
        End Property

        Public Property DispName() As String
            Get
                Return _DispName
            End Get
            Set(value As String)
                _DispName = value
            End Set
        End Property

        Public Property GPType() As String
            Get
                Return _GPType
            End Get
            Set(value As String)
                _GPType = value
            End Set
        End Property

        Public Property DType() As String
            Get
                Return _DType
            End Get
            Set(value As String)
                _DType = value
            End Set
        End Property

        ''' <summary>
        ''' No range check is made, so zero or negative lengths are stored as given.
        ''' </summary>
        Public Property DLen() As Integer
            Get
                Return _DLen
            End Get
            Set(value As Integer)
                _DLen = value
            End Set
        End Property

        Public Property TGPRName() As String
            Get
                Return _TGPRName
            End Get
            Set(value As String)
                _TGPRName = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' This is the same shape as TGPRsc, except that SQLTable is an array of strings rather than
    ''' one SQL name.
    ''' </summary>
    Public Class TGPTables

        Private _ResourceID As Integer
        ''' <summary>
        ''' The array is held by reference. It stays Nothing until the setter is called, so callers
        ''' must check for Nothing before indexing it.
        ''' </summary>
        Private _SQLTable() As String
        Private _KeyField As String
        Private _FieldToRetrieve As String
        Private _GPType As String
        Private _DType As String
        Private _DLen As Integer

        Public Property ResourceID() As Integer
            Get
                Return _ResourceID
            End Get
            Set(value As Integer)
                _ResourceID = value
            End Set
        End Property

        ''' <summary>
        ''' The getter hands back the stored array itself, and the setter keeps the caller's array.
        ''' Editing an element through either reference changes what this object holds.
        ''' </summary>
        Public Property SQLTable() As String()
            Get
                Return _SQLTable
            End Get
            Set(value As String())
                _SQLTable = value
            End Set
        End Property

        Public Property KeyField() As String
            Get
                Return _KeyField
            End Get
            Set(value As String)
                _KeyField = value
            End Set
        End Property

        Public Property FieldToRetrieve() As String
            Get
                Return _FieldToRetrieve
            End Get
            Set(value As String)
                _FieldToRetrieve = value
            End Set
        End Property

        Public Property GPType() As String
            Get
                Return _GPType
            End Get
            Set(value As String)
                _GPType = value
            End Set
        End Property

        Public Property DType() As String
            Get
                Return _DType
            End Get
            Set(value As String)
                _DType = value
            End Set
        End Property

        ''' <summary>
        ''' Like TGPRsc.DLen, this accepts any integer without checking.
        ''' </summary>
        Public Property DLen() As Integer
            Get
                Return _DLen
            End Get
            Set(value As Integer)
                _DLen = value
            End Set
        End Property

    End Class


End Class
