''' <summary>
''' Pairs a display name with an integer for list controls that show an item's ToString. Only the
''' name is displayed, and the number travels with it as ItemData.
''' </summary>
Public Class Mylist
    Private sName As String
    Private iID As Int32
    ''' <summary>
    ''' The parameterless constructor leaves an empty name and zero.
    ''' </summary>
    Public Sub New()
        sName = ""
        iID = 0
    End Sub
    Public Sub New(ByVal Name As String, ByVal ID As Int32)
        sName = Name
        iID = ID
    End Sub
    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal Value As String)
            sName = Value
        End Set
    End Property
    Public Property ItemData() As Int32
        Get
            Return iID
        End Get
        Set(ByVal Value As Int32)
            iID = Value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return sName
    End Function
End Class
