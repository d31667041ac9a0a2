Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Math

Partial Public Class Form1
  Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

Public Sub New()
	MyBase.New()

	'This call is required by the Windows Form Designer.
	InitializeComponent()

End Sub

'Form overrides dispose to clean up the component list.
Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
	' Managed components are released only on an explicit Dispose. When disposing is
	' False, other objects may already be finalized and must not be touched.
	If disposing Then
		If Not (components Is Nothing) Then
			components.Dispose()
		End If
	End If
	' The base form is disposed last, so its handle and child controls still exist while
	' the component list is released.
	MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer

#End Region
End Class
