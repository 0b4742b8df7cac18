' Builds a form on HisabSys.oFormBase: the constructor runs the designer setup, and Dispose
' releases the designer's component container before the base cleanup. The form also holds a
' BindingSource, two preset multi-line texts and tmp-prefixed fields that start at empty, zero or
' False.
Imports DevExpress.XtraEditors
Imports System.IO.Ports
Imports DevExpress.Utils
Imports HSS = HisabSys.Settings
Imports HisabSys
Imports System.Collections.Generic
Imports HGS = HisabGST.clsMainSettings
Imports DevExpress.XtraEditors.Controls
Imports HSG = HisabSAP.clsSAPO
Imports System.ComponentModel

Namespace HisabGST
Partial Public Class frmGeneralOptions
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' InitializeComponent must run first, so the designer's controls exist before any other code
    ''' touches them.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components stays Nothing when the designer adds no container-owned parts, so the
            ' check avoids a null call and frees it only on an explicit Dispose.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Being in Finally, the base Dispose still runs if disposing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' ReadOnly fixes the reference to one instance per form, though its contents can still change.
    ''' </summary>
    ReadOnly obs As New Windows.Forms.BindingSource
    ''' <summary>
    ''' Each text begins and ends with vbNewLine, and its first line ends with a tab and a space.
    ''' </summary>
    Dim text1 As String = vbNewLine & "ওঁ অজ্ঞানতিমিরান্ধস্য জ্ঞানজ্ঞনশলাকয়া।" & vbTab & " " & vbNewLine & _
                        "চক্ষুরুন্মীলিতং যেন তস্মৈ শ্রীগুরবে নমঃ ।।" & vbNewLine & _
                        "শ্রীচৈতন্যমনোহভীষ্টং স্থাপিতং যেন ভুতলে।" & vbNewLine & _
                        "স্বয়ং রুপঃ কদা মহ্যং দদাতি স্বপদান্তিকম্ ।।" & vbNewLine
    Dim text2 As String = vbNewLine & "বন্দেহহং শ্রীগুরোঃ শ্রীযুতপদকমলং শ্রীগুরূন্ বৈষ্ণবাংশ্চ      " & vbTab & " " & vbNewLine & _
                        "শ্রীরুপং সাগ্রজাতং সহগণরঘুনাথান্বিতং তং সজীবম্" & vbNewLine & _
                        "সাদ্বৈতং সাবধুতং পরিজনসহিতং কৃষ্ণচৈতন্যদেবং" & vbNewLine & _
                        "শ্রীরাধাকৃষ্ণপাদান্ সহগণললিতা-শ্রীবিশাখান্বিতাংশ্চ ।।" & vbNewLine

    Dim tmpSaleReturnDisc As String = ""
    Dim tmpTxtMaxBill As Integer = 0
    Dim tmpDosBillModel As Integer = 0
    Dim tmpPrinterType As String = ""
    Dim tmpSaleBill As String = ""
    Dim tmpApprovalSlip As String = ""
    Dim tmpCrNote As String = ""
    Dim tmpPurchaseBill As String = ""
    Dim tmpDrNote As String = ""
    Dim tmpCostCentre As Boolean = False

    Dim HasWallpaper_v As Boolean = False

End Class
End Namespace
