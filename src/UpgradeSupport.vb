''' <summary>
''' Holds one DAO engine instance shared by the whole module.
''' </summary>
Friend Module UpgradeSupport
#Region "Support methods for porting Visual Basic 6 methods"
	' Shares DBEngine for dao.dbEngine
	Friend DAODBEngine_definst As DAO.DBEngine = New DAO.DBEngineClass()
#End Region
End Module
