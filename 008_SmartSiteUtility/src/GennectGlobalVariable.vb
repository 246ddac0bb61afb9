' Holds process-wide settings: two fixed application names, plus a receiver, process id, data root
' and UI language that stay unset until assigned.
Imports BRILAVEL.GENNECT.One.Common.IpcCommunication.Guids

Public Module GennectGlobalVariable
    'コンフィグファイルに定義するアプリ名。
    '再コンパイル抑止のため外部化した定数。
    Public ReadOnly ParentAppFriendlyName As String = "GennectOne"

    Public ReadOnly AppFriendlyName As String = "Dashboard"

    Public IpcGuidReceiver As IpcGuidReceiver

    Public ProcessIdReceiver As Integer

    Public DataRootDir As String

    Public UiLanguage As String

End Module
