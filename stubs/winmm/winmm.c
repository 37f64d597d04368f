/* Stand-in for Windows' winmm.dll (a sound device): PlaySound returns at once without playing. */

int PlaySound(const void *pszSound, void *hmod, unsigned int fdwSound)
{
    return 1;
}
