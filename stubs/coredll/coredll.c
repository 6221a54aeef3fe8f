/*
 * Stand-in for coredll.dll, the handheld's system library: the calls that clsCrypto.WinApi and
 * clsUtility declare. CryptoAPI's meaning: MD5 hashes, RC2 keys derived as the base provider
 * does (40 bits: 5 digest bytes and 11 zero salt bytes), CBC with a zero IV, PKCS#5 padding.
 * MD5 and RC2 come from OpenSSL's libcrypto.
 */
#define _GNU_SOURCE
#include <errno.h>
#include <fcntl.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/wait.h>
#include <unistd.h>
#include <openssl/md5.h>
#include <openssl/rc2.h>

#define NTE_BAD_DATA 0x80090005u
#define NTE_BAD_LEN 0x80090004u
#define ERROR_MORE_DATA 234u
#define ERROR_FILE_NOT_FOUND 2u

typedef struct { RC2_KEY key; unsigned char iv[8]; } crypt_key;

static __thread unsigned int last_error;

static int fail(unsigned int error) { last_error = error; return 0; }

int CryptAcquireContext(void **prov, const char *container, const char *provider, int type, int flags)
{
    static int context;
    *prov = &context;
    return 1;
}

int CryptReleaseContext(void *prov, int flags) { return 1; }

int CryptCreateHash(void *prov, int algid, void *key, int flags, MD5_CTX **hash)
{
    *hash = malloc(sizeof(MD5_CTX));
    MD5_Init(*hash);
    return 1;
}

int CryptHashData(MD5_CTX *hash, const unsigned char *data, int len, int flags)
{
    MD5_Update(hash, data, len);
    return 1;
}

int CryptDeriveKey(void *prov, int algid, MD5_CTX *hash, int flags, crypt_key **key)
{
    unsigned char material[16] = {0};
    MD5_CTX copy = *hash;
    unsigned char digest[MD5_DIGEST_LENGTH];
    MD5_Final(digest, &copy);
    memcpy(material, digest, 5);
    *key = calloc(1, sizeof(crypt_key));
    RC2_set_key(&(*key)->key, sizeof material, material, 40);
    return 1;
}

int CryptDestroyHash(MD5_CTX *hash) { free(hash); return 1; }
int CryptDestroyKey(crypt_key *key) { free(key); return 1; }

int CryptEncrypt(crypt_key *key, void *hash, int final, int flags, unsigned char *data, int *len, int buflen)
{
    int padded = final ? (*len / 8 + 1) * 8 : *len;
    if (!final && *len % 8) return fail(NTE_BAD_LEN);
    if (data == NULL || buflen < padded) {
        *len = padded;
        return data == NULL ? 1 : fail(ERROR_MORE_DATA);
    }
    memset(data + *len, padded - *len, padded - *len);
    RC2_cbc_encrypt(data, data, padded, &key->key, key->iv, RC2_ENCRYPT);
    if (final) memset(key->iv, 0, 8);
    *len = padded;
    return 1;
}

/* A bad length or padding fails with NTE_BAD_DATA, which a wrong key gives in all but rare cases. */
int CryptDecrypt(crypt_key *key, void *hash, int final, int flags, unsigned char *data, int *len)
{
    int pad, i;
    if (*len % 8 || (final && *len == 0)) return fail(NTE_BAD_DATA);
    RC2_cbc_encrypt(data, data, *len, &key->key, key->iv, RC2_DECRYPT);
    if (!final) return 1;
    memset(key->iv, 0, 8);
    pad = data[*len - 1];
    if (pad < 1 || pad > 8) return fail(NTE_BAD_DATA);
    for (i = 1; i <= pad; i++)
        if (data[*len - i] != pad) return fail(NTE_BAD_DATA);
    *len -= pad;
    return 1;
}

int GetLastError(void) { return (int)last_error; }

int FormatMessage(int flags, const char *source, int id, int language, char *buffer, int size, char **args)
{
    const char *text = (unsigned int)id == NTE_BAD_DATA ? "Bad Data." :
        (unsigned int)id == NTE_BAD_LEN ? "Bad Length." :
        (unsigned int)id == ERROR_MORE_DATA ? "More data is available." : "Unknown error.";
    return snprintf(buffer, size, "%s", text);
}

/* Starts image, found on PATH, with the command line as its one argument, and does not wait. A
 * middle child that exits at once leaves the program to init, so no zombie stays; a pipe closed
 * by exec tells whether it started. */
int CreateProcess(const char *image, const char *cmdline, void *pa, void *ta, int inherit, int create,
                  void *env, void *dir, void *startup, void *info)
{
    int fds[2], err = 0;
    pid_t pid;
    if (pipe2(fds, O_CLOEXEC) != 0) return fail(errno);
    pid = fork();
    if (pid == 0) {
        if (fork() == 0) {
            execlp(image, image, cmdline, (char *)NULL);
            err = errno;
            if (write(fds[1], &err, sizeof err) < 0) _exit(127);
            _exit(127);
        }
        _exit(0);
    }
    close(fds[1]);
    if (pid > 0) waitpid(pid, NULL, 0);
    if (pid < 0 || read(fds[0], &err, sizeof err) > 0) {
        close(fds[0]);
        return fail(pid < 0 ? errno : ERROR_FILE_NOT_FOUND);
    }
    close(fds[0]);
    return 1;
}
