// Stands in for the SequelParserInterop library.
namespace SequelParserInterop { }
