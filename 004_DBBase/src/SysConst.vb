''' <summary>
''' Holds shared constants: short status and flag codes, a separator character, a dash, a 24-hour
''' time format pattern and the root user ID.
''' </summary>
Public NotInheritable Class SysConst
	Public Const Approve As String = "APP"
	Public Const Close As String = "CLOSE"
	Public Const Cancel As String = "CANCEL"
	Public Const Draft As String = "DFT"
	Public Const Audit As String = "ADT"
	Public Const [Return] As String = "RETURN"
	Public Const AccEnd As String = "ACC_END"
	Public Const Acc As String = "ACC"
	Public Const SPLIT_CHAR As Char = "▓"c
	Public Const SPLIT_CHAR_SHORT_LINE As String = "-"
	 Public Const TIME_FORMAT As String = "HH:mm:ss"
	Public Const ROOT_USER_ID As String = "ADMIN"

	'审核标记
	Public Const Sign As String = "SIGN"

	Public Const [New] As String = "NEW"
	Public Const No As String = "NO"
	Public Const Pay As String = "PAY"
	Public Const Jz As String = "JZ"
	Public Const Cash As String = "CASH"
End Class
