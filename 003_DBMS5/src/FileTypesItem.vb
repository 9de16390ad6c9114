''' <summary>
''' this class contains the display string and its value
''' </summary>
''' <remarks></remarks>
Public Class FileTypesItem

	#Region "Local Variables"

	' This are just local variables to contain the actual data.  
	' The property procedures act as gateways to these variables.
	Private mDisplayStr As String
	Private mExt As String

	#End Region

	#Region "Constructor, Rule Checking and Public Methods"

	Public Sub New(ByVal DisplayStr As String, ByVal Ext As String)

		' This sort of initialises variables when the instance of the class is first created.
		Me.mDisplayStr = DisplayStr
		Me.mExt = Ext

	End Sub

	#End Region

	#Region "Public Properties"

	Public Property DisplayStr() As String
		Get
			Return Me.mDisplayStr
		End Get
		Set(ByVal value As String)
			Me.mDisplayStr = value
		End Set
	End Property

	''' <summary>
	''' FileTypesForm treats the value ".*" as the wildcard entry that unlocks the extension mask.
	''' </summary>
	Public Property Ext() As String
		Get
			Return Me.mExt
		End Get
		Set(ByVal value As String)
			Me.mExt = value
		End Set
	End Property

	#End Region

    ''' <summary>
    ''' The list box shows this text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.mDisplayStr
    End Function

End Class
