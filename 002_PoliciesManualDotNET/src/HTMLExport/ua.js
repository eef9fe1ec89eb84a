// Browser checks for the contents tree of the compiled HTML handbook (left.html).
// The tree in ftiens4.js uses only what every browser has, so nothing is checked.
