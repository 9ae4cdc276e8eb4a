// Stand-in for the accounting product's persistent objects library (outside code that can't be
// had here). The Cyralia adapter only requires that it loads; it calls nothing in it.
