#Region " Option "

Option Explicit On
Option Strict On

#End Region

#Region " Imports "

Imports System.Windows.Forms

#End Region

''' <summary>
''' Boite de dialogue Propos.
''' </summary>

Public Class DialogInfo

#Region " Constructeur "

    ''' <summary>
    ''' Cree une nouvelle instance de la classe <see cref="DialogInfo"/>.
    ''' </summary>

    Public Sub New( _
       ByVal dic As C_DictionaryApp _
      )

        MyBase.New()
        InitializeComponent()

        ' Runs after InitializeComponent, which creates the labels and loads their resource text;
        ' these assignments replace that text.
        Me.LB_Name.Text = System.Windows.Forms.Application.ProductName
        Me.LB_Version.Text = System.Windows.Forms.Application.ProductVersion
        ' dic must not be Nothing, or construction fails here.
        Me.Lb_Mode.Text = dic.UserLevel.GetActual().ToString()
        Me.LB_Path.Text = dic.GetDataBasePathBase()
        Me.LB_DeviceId.Text = dic.DeviceId.ToString()

    End Sub

#End Region

End Class
