Partial Class FormMail
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Every field is declared WithEvents, so any method in this partial class that names one of
	''' these fields in a Handles clause is attached to whatever control the field holds, and
	''' assigning a new control to the field moves those handlers to it.
	''' </summary>
	Public WithEvents TextPassword As System.Windows.Forms.TextBox
	Public WithEvents TextUserName As System.Windows.Forms.TextBox
	Public WithEvents TextPopServer As System.Windows.Forms.TextBox
	Public WithEvents LabelPopPortNo As System.Windows.Forms.Label
	Public WithEvents TextMailTitle As System.Windows.Forms.TextBox
	Public WithEvents TextMailAdr2353 As System.Windows.Forms.TextBox
	Public WithEvents TextSmtpServer As System.Windows.Forms.TextBox
	Public WithEvents LabelSmtpPortNo As System.Windows.Forms.Label
	''' <summary>
	''' A GroupBox field only holds the container; which controls sit inside it is set wherever
	''' controls are added to that group's Controls collection, not by the order of these
	''' declarations.
	''' </summary>
	Public WithEvents GroupDetail As System.Windows.Forms.GroupBox
	Public WithEvents ButtonRecovery As System.Windows.Forms.Button
	Public WithEvents ButtonOccur As System.Windows.Forms.Button
	Public WithEvents TextRshRecovery As System.Windows.Forms.TextBox
	Public WithEvents TextRshOccur As System.Windows.Forms.TextBox
	Public WithEvents CheckLight As System.Windows.Forms.CheckBox
	Public WithEvents GroupAlarmKind As System.Windows.Forms.GroupBox
	Public WithEvents CheckOccur As System.Windows.Forms.CheckBox
	Public WithEvents CheckRecovery As System.Windows.Forms.CheckBox
	Public WithEvents TextMailComment As System.Windows.Forms.TextBox
	Public WithEvents LabelRshRecovery As System.Windows.Forms.Label
	Public WithEvents LabelRshOccur As System.Windows.Forms.Label
	Public WithEvents LabelLightIpAddress As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents LabelMailAdr As System.Windows.Forms.Label
	Public WithEvents LabelMailComment As System.Windows.Forms.Label
	Public WithEvents LabelModule As System.Windows.Forms.Label
	Public WithEvents LabelMember As System.Windows.Forms.Label
	''' <summary>
	''' Because these button fields are Public, outside code can read or replace them; replacing one
	''' rewires any Handles-bound handlers to the new button but does not place it on the form.
	''' </summary>
	Public WithEvents CmdTest As System.Windows.Forms.Button
	Public WithEvents FrameMailAdr As System.Windows.Forms.GroupBox
	Public WithEvents CmdDeleteMailAdr As System.Windows.Forms.Button
	Public WithEvents CmdAddMailAdr As System.Windows.Forms.Button
	Public WithEvents CmdCancel As System.Windows.Forms.Button
	Public WithEvents CmdOk As System.Windows.Forms.Button
End Class
