' Creates one shared default instance of each class, usable anywhere in this assembly.
Option Strict Off
Option Explicit On

Module UpgradeSupport
	Friend clsAccountInfo_definst As New clsAccountInfo
	Friend clsSub_definst As New clsSub
	Friend DAODBEngine_definst As dao.DBEngine = New dao.DBEngineClass
	Friend RpsTLBIString_definst As New NET_RpsTLB.IString
End Module
