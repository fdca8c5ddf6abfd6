Imports System.Security.Cryptography
Imports myPractice.Data
Imports Newtonsoft.Json

Namespace ClaimingComAu

End Namespace
