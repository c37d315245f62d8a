Option Strict Off
Option Explicit On
Imports Enterprise
Imports Enterprise.DataAccess
Imports Enterprise.InputCriteria
Imports Enterprise.DB
Imports Enterprise.Rates
Imports Enterprise.RiskRating
Imports Enterprise.Admin
Imports Enterprise.Reports
Imports System.Resources
Imports mitetix.Controls
Imports iiXceed.boquico
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports DBProcedures
Imports mitetix.security
Imports Enterprise.Constants

Partial Public Class frmInvIll
#Region " Windows Form Designer generated code "

    'frmInvIll
    Inherits System.Windows.Forms.Form

#End Region


End Class
