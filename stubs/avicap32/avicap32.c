/* Stand-in for the Windows video capture library avicap32, for Mono on Linux (see README.md):
 * the two functions that CameraWin32Api.vb calls. There is no capture driver here, so it answers
 * as a PC without one does: no driver description at any index and no capture window. Mono
 * loads it as libavicap32.so beside the program. */
int capGetDriverDescription(unsigned int driverIndex, char *name, int nameSize, char *version, int versionSize)
{
    (void)driverIndex; (void)name; (void)nameSize; (void)version; (void)versionSize;
    return 0;
}

void *capCreateCaptureWindow(const char *windowName, unsigned int style, int x, int y, int width, int height, void *parent, int id)
{
    (void)windowName; (void)style; (void)x; (void)y; (void)width; (void)height; (void)parent; (void)id;
    return 0;
}
