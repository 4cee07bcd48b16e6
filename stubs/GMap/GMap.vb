' Plain stand-in of the GMap.NET map control: no tiles (their servers can't be had).
