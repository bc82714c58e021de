// Stands in for the ADODB library.
namespace ADODB { }
