' Partial class of a Telerik tabbed trading form that disposes its component container and
' declares its controls and shared state. The shared state covers the selected open position,
' processing flags, buy/sell/manage permissions, button layout and one-click price values.
Imports Telerik.WinControls
Imports System.Data.SqlClient
Imports System.Math
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Themes
Imports Telerik.WinControls.Data

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMarketTrading
    Inherits Telerik.WinControls.UI.RadTabbedForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base class dispose run even if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True), and only
            ' if the container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles clauses bind to these controls whenever the
    ''' fields are assigned.
    ''' </summary>
    Friend WithEvents btnOneClickCancelAllOrders As Telerik.WinControls.UI.RadButton
    Friend WithEvents PanelCloseMode As Telerik.WinControls.UI.RadCollapsiblePanel
    Friend WithEvents dgrdSLTPOneClick As Telerik.WinControls.UI.RadGridView
    Friend WithEvents btnSLTPOneClickCancelAllOrders As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblDPR As RadLabel

    Private selectedOpenPosition As OpenPosition
    Private UpdatedOrderId As String

    ''' <summary>
    ''' These are public fields with no property wrapper, so any code holding the form can read or
    ''' change them directly.
    ''' </summary>
    Public IsProccessingMarket As Boolean
    Public IsProccessingClose As Boolean

    Public GlobalName As String
    Public GlobalMarketWatchCurrencyId As Long
    Public GlobalAddOrUpdate As General.New_Update_Enum
    Public GlobalLocalUpdatedorderId As String
    Public GlobalNewOrClose As General.NewOrClose_Enum

    Public canBuy As Boolean
    Public canSell As Boolean
    Public canManagePosition As Boolean

    Public btnBuyLocation As Point
    Public btnSellLocation As Point
    Public btnBuySize As Size
    Public btnSellSize As Size

    Private currentCurrencyMinPD As Decimal
    Private currentCurrencyMaxPD As Decimal

    Private AccountsDropDown As AccountsTreeViewDropDown 'قابلیت انتخاب اکانت ها در صفحه تریدینگ

    Private tradingTypeCanSell As Boolean
    Private PhysicalPercentageReqMarginAccount As Boolean
    Private isShowStopOrders As Boolean

    ''' <summary>
    ''' The one-click and SLTP one-click modes each keep their own id and their own highest and
    ''' lowest price.
    ''' </summary>
    Private OneClickCurrencyId As Long
    Private SLTPOneClickPositionId As Long
    Private SLTPOneClickOpenPosition As OpenPosition

    Private OneClickBiggestPrice As Decimal
    Private OneClickLowestPrice As Decimal
    Private SLTPOneClickBiggestPrice As Decimal
    Private SLTPOneClickLowestPrice As Decimal
End Class
