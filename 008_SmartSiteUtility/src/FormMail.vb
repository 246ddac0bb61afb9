' Declares the state of a partial form class: mail settings, send-address limits, arrays of text
' boxes and radio buttons, saved control states and a table of selectable send intervals.
Imports System.Runtime.InteropServices
Imports Brilavel.SmartSite.LibForm.FormBase
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.Common
Imports Brilavel.SmartSite.LibForm
Imports System.Collections.Generic

Partial Friend Class FormMail

    Dim ComModule As Class235x
    Dim MailSetting As ClassMailSetting

    ''' <summary>
    ''' The current limit on send addresses; the smaller old-spec limit is kept beside it as its own
    ''' constant.
    ''' </summary>
    Private Const MAX_SEND_ADR As Integer = 20
    Private Const MAX_SEND_ADR_OLD As Integer = 4  '旧仕様値
    Private TextConnectMail() As TextBox
    Private RadioAuth() As RadioButton
    Private DisableFormClose As Boolean
    Private ac() As Boolean                 '通信中に無効にしたコントロールの元のEnabled
    Private RemovingItem As ListViewItem
    Private fWritingDisplay As Boolean
    Private DispItem As ListViewItem
    Private SourceControl As Control
    Private ListViewMouseDownPoint As Point
    Private TestMailAdr As String

    ''' <summary>
    ''' Pairs with IntervalText by index: both hold 12 entries from longest to shortest, so index 5
    ''' gives 60 minutes and the one-hour label.
    ''' </summary>
    Private Shared IntervalMin() As Integer = {1440, 720, 360, 240, 120, 60, 30, 20, 15, 10, 5, 1}
    Private Shared IntervalText() As String = {My.Resources.FormMail_Res.Res_1day, My.Resources.FormMail_Res.Res_12Hour, My.Resources.FormMail_Res.Res_6Hour, My.Resources.FormMail_Res.Res_4Hour, My.Resources.FormMail_Res.Res_2Hour, My.Resources.FormMail_Res.Res_1Hour, _
                                               My.Resources.FormMail_Res.Res_30Minute, My.Resources.FormMail_Res.Res_20Minute, My.Resources.FormMail_Res.Res_15Minute, My.Resources.FormMail_Res.Res_10Minute, My.Resources.FormMail_Res.Res_5Minute, My.Resources.FormMail_Res.Res_1Minute}

End Class
