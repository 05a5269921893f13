// Requested by chknet (part 001, forms xCNC270010 / xCNC280010). Nothing to compile here: a change to an existing
// stand-in class, for its owner (dx1, Part1). (ISupportInitialize on PanelControl/ImageCollection/RepositoryItem: done.)
//
// (Optional) ImageCollectionStreamer keeps no images, so an ImageCollection filled from a .resx ImageStream stays
// empty: the step-status icons of 001's process grid (StatusImageCollection) show nothing.
