// Stands in for the IBM.Data.DB2.iSeries library.
namespace IBM.Data.DB2.iSeries { }
