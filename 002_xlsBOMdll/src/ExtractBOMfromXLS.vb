Option Strict Off
Option Explicit On
''' <summary>
''' The three GUIDs fix the COM identity. Changing them breaks clients already bound to the
''' registered class.
''' </summary>
<ComClass(ExtractBOMfromXLS.ClassId, ExtractBOMfromXLS.InterfaceId, ExtractBOMfromXLS.EventsId)> Public Class ExtractBOMfromXLS
	'   This is the Class Name referenced when instanciating the
	'   exposed member functions of the DLL

	Public Const ClassId As String = "82d0a2d8-33c5-4aea-8731-f5d794fc498f"
	Public Const InterfaceId As String = "8bd20809-4411-4ac0-b66a-11532bbef113"
	Public Const EventsId As String = "e804a406-1c5b-4587-b3a3-08e1c8452819"

	Public Sub New()
		MyBase.New()
	End Sub
	
	''' <summary>
	''' arrColumnWidthInfo is ByRef so widths set by the dialog reach the caller. The dialog's Short
	''' result is returned unchanged.
	''' </summary>
	Public Function fnCallDll(ByVal strFileName As String, ByRef arrColumnWidthInfo() As Integer) As Short
		'Creating A VBA DLL
		Dim FrmExtractBOM1 As FrmExtractBOM
		'this is the name of the form that will be exposed
		'by our DLL.
		
		FrmExtractBOM1 = New FrmExtractBOM
		fnCallDll = FrmExtractBOM1.DisplayDialog(strFileName, arrColumnWidthInfo)
		
		FrmExtractBOM1 = Nothing
		
		
	End Function
End Class
