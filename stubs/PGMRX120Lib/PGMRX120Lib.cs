// Stands in for the PGMRX120Lib library.
namespace PGMRX120Lib { }
