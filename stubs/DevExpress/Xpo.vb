' Stand-in for DevExpress XPO: an in-memory data layer with sessions, collections and criteria.
Namespace DevExpress.Xpo
End Namespace
