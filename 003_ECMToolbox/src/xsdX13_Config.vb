Imports ECM_Objects

Partial Class xsdX13_Config
End Class
