/* IBM i Access library names (cwbco.dll, CWBCO, CWBRC, CWBDQ, CWBNL, CWBDT, CWBSV, cwbunapi.dll): each
   library built from this file under such a name holds only a link to libClientAccess.so, where every function of the
   host stand-in lives (Mono's lookup in a library also searches the libraries it links to). */
typedef int ca_alias_unit;
