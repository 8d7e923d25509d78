' Holds one DAO database engine instance shared by the whole program.
Option Strict Off
Option Explicit On
Module UpgradeSupport
	Friend DAODBEngine_definst As DAO.DBEngine = New DAO.DBEngineClass
End Module
