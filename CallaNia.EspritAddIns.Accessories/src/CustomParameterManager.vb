' Declares the numeric CL codes for the five tool-barcode strings and the three custom-text
' parameters that the technology-page code adds.
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritTechnology
Imports ESPRIT.TechPageGUI

Partial Public Class CustomParameterManager

   Private Enum BarcodeCLCode
      BarcodeString1 = 4505
      BarcodeString2 = 4511
      BarcodeString3 = 4512
      BarcodeString4 = 4513
      BarcodeString5 = 4514
   End Enum   'BarcodeCLCode

   Private Enum CustomTextCLCode
      Operations = 4515
      InsertTechnology = 4516
      Tools = 4517
   End Enum   'CustomTextCLCode

End Class  'CustomParameterManager
