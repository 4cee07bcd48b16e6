' Stand-in of the maker's library ardLibraries (also spelled torriRia, rallavioLibraries).
