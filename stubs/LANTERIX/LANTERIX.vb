' Plain stand-in of the host road-design platform API (LANTERIX = CSD) and its licensing, which always refuses.
