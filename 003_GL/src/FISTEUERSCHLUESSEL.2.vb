' Holds the form's ODBC connection, data set, adapter, tables and default group values, and builds
' and disposes its designer components.
Option Strict Off
Imports System.Data.Odbc
Imports System.Security.Cryptography

Imports telleRio.DAO.AccessDAO.Dao
Imports VS.Core

Partial Public Class FISTEUERSCHLUESSEL
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Dim cnnPGM As New OdbcConnection
    Public dsPGM As New DataSet

    Dim daGLSL_UST As New OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable
    Dim dtHISL_UST As New DataTable

    ''' <summary>
    ''' Field initializers run before the constructor body, so this value is read once, before
    ''' InitializeComponent.
    ''' </summary>
    Private FIGRP_SL_UST_FIRMA As Integer = iBSVariable.GLDLLVar.Firma
    Private FIGRP_SL_UST As String = "GLOBAL"

    Private PassW_L1 As String = "PASSWORD_PLACEHOLDER"

    Private KeineEvents As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose call, but the base class is always
        ' given the call.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
