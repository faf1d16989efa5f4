namespace Renvaren.Controls.SmartGrid
{
}
