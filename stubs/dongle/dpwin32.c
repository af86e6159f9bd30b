/*
 * Stand-in for the licence dongle's Windows library dpwin32.dll (a hardware key).
 * Mono loads this file as libdpwin32.so for `Declare ... Lib "dpwin32.dll"`.
 * No dongle is ever present here: every check is refused. DDProtCheck returns a non-zero
 * code and writes it to the structure's ret_code; nothing can make it answer success.
 */
#include <stdint.h>

#define NO_DONGLE 401

#pragma pack(push, 1)
struct dris {
    unsigned char header[4];
    int32_t size, seed1, seed2, myfunction, flags;
    uint32_t execs_decrement;
    int32_t data_crypt_key_num, rw_offset, rw_length;
    void *do_not_use;
    unsigned char alt_licence_name[256];
    int32_t var_a, var_b, var_c, var_d, var_e, var_f, var_g, var_h;
    int32_t alg_number, ret_code, ext_err;
};
#pragma pack(pop)

int DDProtCheck(struct dris *d, unsigned char *data)
{
    (void)data;
    if (d) {
        d->ret_code = NO_DONGLE;
        d->ext_err = 0;
    }
    return NO_DONGLE;
}
