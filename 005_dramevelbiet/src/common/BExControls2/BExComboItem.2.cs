namespace dramevel.bi.et.common.BExControls2
{
}
