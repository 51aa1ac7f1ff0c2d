''' <summary>
''' Holds one shared instance each of clsAccountInfo, clsSub, DAO.DBEngine and NET_RpsTLB.IString,
''' so every caller in the assembly reuses the same objects.
''' </summary>
Module UpgradeSupport
    Friend clsAccountInfo_definst As clsAccountInfo = New clsAccountInfo
    Friend clsSub_definst As clsSub = New clsSub

    Friend DAODBEngine_definst As DAO.DBEngine = New DAO.DBEngine
    Friend RpsTLBIString_definst As NET_RpsTLB.IString = New NET_RpsTLB.IString

End Module
