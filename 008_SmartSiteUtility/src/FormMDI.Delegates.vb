' Delegates of FormMDI's events and callbacks (FormMDI.vb, FormMDI.Lifecycle.vb, FormRoundCollect.vb).
Public Delegate Sub ModuleListChangedEventHandler(ByVal sender As FormMDI)
Public Delegate Sub DelegateCompletedCallBack(ByVal IsRecording As Boolean)
